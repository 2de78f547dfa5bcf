' Copies what the user picked in dgv_Pesquisa back into the active MDI child form, but only when
' the caller form's name starts with "frm_Rel_". Both copy routines search panels on that form,
' then group boxes or panels inside them, for controls whose names equal txt_Relatorio or
' lbl_Relatorio. Single selection copies DS_CAMPO_HUM and DS_CAMPO_DOIS from the current row.
' Multi-selection joins the DS_CAMPO_HUM values with ";" and puts a fixed marker in the label
' control. Any exception is passed to Procedures.Trata_Erros together with the method name.
Partial Public Class frm_PesqPadrao_Tres_Colunas
    Inherits System.Windows.Forms.Form

    Dim txt_Relatorio As String
    Dim lbl_Relatorio As String

    Friend WithEvents DS_CAMPO_DOIS As DataGridViewTextBoxColumn

#Region "Sub's"

    Private Sub Selecionar_Relatorios()

        Try


            ' Mid from position 1 for 8 characters takes the caller's name prefix, so only report
            ' forms receive values.
            If Mid(Variaveis.frm_Chamou, 1, 8) = "frm_Rel_" Then

                ' The search goes only two container levels deep, so a matching control nested
                ' further down is never filled.
                For Each Objeto In frm_Principal.ActiveMdiChild.Controls

                    If TypeName(Objeto) = "Panel" Then
                        For Each Exibidor In Objeto.Controls
                            If TypeName(Exibidor) = "GroupBox" Or TypeName(Exibidor) = "Panel" Then
                                For Each Sessao In Exibidor.Controls
                                    Select Case Sessao.Name
                                        Case txt_Relatorio
                                            ' CurrentRow is the focused row, not necessarily a
                                            ' selected one; if there is none, the exception is
                                            ' caught below.
                                            Sessao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_HUM").Value
                                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Sessao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        Case lbl_Relatorio
                                            Sessao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CAMPO_DOIS").Value
                                    End Select
                                Next
                            End If
                        Next
                    End If

                Next

            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Multi_Selecao_Relatorios()

        Try

            If Mid(Variaveis.frm_Chamou, 1, 8) = "frm_Rel_" Then

                For Each Objeto In frm_Principal.ActiveMdiChild.Controls

                    If TypeName(Objeto) = "Panel" Then
                        For Each Exibidor In Objeto.Controls
                            If TypeName(Exibidor) = "GroupBox" Or TypeName(Exibidor) = "Panel" Then
                                For Each Sessao In Exibidor.Controls
                                    Select Case Sessao.Name
                                        Case txt_Relatorio
                                            Sessao.Text = ""
                                            ' Rows are visited in grid order, so codes A and C on
                                            ' selected rows 0 and 2 build "A;C;".
                                            For Contador As Integer = 0 To dgv_Pesquisa.RowCount - 1
                                                If dgv_Pesquisa.Rows(Contador).Selected = True Then
                                                    Sessao.Text = Sessao.Text & dgv_Pesquisa.Rows(Contador).Cells("DS_CAMPO_HUM").Value & ";"
                                                End If
                                            Next
                                            ' Cuts the trailing separator, turning "A;C;" into
                                            ' "A;C"; with nothing selected the length is -1, Mid
                                            ' throws, and the catch handles it.
                                            Sessao.Text = Mid(Sessao.Text, 1, Len(Sessao.Text) - 1)
                                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Sessao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        Case lbl_Relatorio
                                            Sessao.Text = "SELEÇÃO MULTIPLA"
                                    End Select
                                Next
                            End If
                        Next
                    End If

                Next

            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()

        Try

            Me.dgv_Pesquisa.Columns("DS_CAMPO_HUM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Disabling auto-generation keeps only the designer columns, which the named cell
            ' lookups rely on.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

#End Region

End Class
