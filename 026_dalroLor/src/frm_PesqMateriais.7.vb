' Copies the material picked in the search grid back into the report form that opened this search,
' or reads that form's typed text to prefill the search. Each routine acts only when frm_Chamou
' starts with "frm_Rel_". Each then walks the active MDI child's top-level panels and their group
' boxes or inner panels, matching control names against txt_Relatorio and lbl_Relatorio. Single
' selection writes the current row's code and description, multi-selection joins the selected
' codes, and the typed-text routine copies the report field into the search box. Exceptions go to
' Trata_Erros with the failing method's name.
Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    Private Sub Selecionar_Relatorios()
        Try
            ' Mid(frm_Chamou, 1, 8) takes the first eight characters, so any caller whose name
            ' begins "frm_Rel_" qualifies.
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                ' Only two levels below each top-level panel are searched, so a target control
                ' placed straight on the form or nested deeper is never found.
                For Each L_Parametro In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(L_Parametro) = "Panel" Then
                        For Each c_Groupbox In L_Parametro.Controls
                            If TypeName(c_Groupbox) = "GroupBox" Or TypeName(c_Groupbox) = "Panel" Then
                                For Each c_Componente In c_Groupbox.Controls
                                    If c_Componente.Name = txt_Relatorio Then
                                        c_Componente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value
                                        ' Passing an empty message clears any error icon
                                        ' previously shown beside the report field.
                                        Provider_Erro(frm_Principal.ErrorProvider, c_Componente, "", ErrorIconAlignment.MiddleLeft)
                                    ElseIf c_Componente.Name = lbl_Relatorio Then
                                        c_Componente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_MATERIAL").Value
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' The message is extended with the method name so the log shows which routine failed
            ' on this form.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Multi_Selecao_Relatorios()
        Try
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each L_Parametro In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(L_Parametro) = "Panel" Then
                        For Each c_Groupbox In L_Parametro.Controls
                            If TypeName(c_Groupbox) = "GroupBox" Or TypeName(c_Groupbox) = "Panel" Then
                                For Each c_Componente In c_Groupbox.Controls
                                    If c_Componente.Name = txt_Relatorio Then
                                        c_Componente.Text = ""
                                        ' Rows are read in grid order, so codes join in display
                                        ' order rather than click order: selected rows with codes
                                        ' 10 and 25 build "10;25;".
                                        For Linhas As Integer = 0 To dgv_Pesquisa.RowCount - 1
                                            If dgv_Pesquisa.Rows(Linhas).Selected = True Then
                                                c_Componente.Text = c_Componente.Text & dgv_Pesquisa.Rows(Linhas).Cells("CD_MATERIAL").Value & ";"
                                            End If
                                        Next
                                        ' Drops the trailing separator, turning "10;25;" into
                                        ' "10;25".
                                        c_Componente.Text = Mid(c_Componente.Text, 1, Len(c_Componente.Text) - 1)
                                        Provider_Erro(frm_Principal.ErrorProvider, c_Componente, "", ErrorIconAlignment.MiddleLeft)
                                    ElseIf c_Componente.Name = lbl_Relatorio Then
                                        ' With several materials chosen there is no single
                                        ' description, so the label gets a fixed marker instead.
                                        c_Componente.Text = "SELEÇÃO MULTIPLA"
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Get_Campo_Digitado_Relatorios()
        Try
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each L_Parametro In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(L_Parametro) = "Panel" Then
                        For Each c_Groupbox In L_Parametro.Controls
                            If TypeName(c_Groupbox) = "GroupBox" Or TypeName(c_Groupbox) = "Panel" Then
                                For Each c_Componente In c_Groupbox.Controls
                                    If c_Componente.Name = txt_Relatorio Then
                                        ' Numeric text is taken as a code and left alone; only
                                        ' non-blank, non-numeric text is treated as a name to look
                                        ' up.
                                        If IsNumeric(c_Componente.Text) = False Then
                                            If Trim(c_Componente.Text) <> "" Then
                                                ' Marks the search as started from a typed name,
                                                ' preselects index 1 in both combo boxes and copies
                                                ' the report field's text into txt_Texto.
                                                X_Pesquisa_Nome_Digitado = True
                                                cmb_Campos.SelectedIndex = 1
                                                cmb_Metodo.SelectedIndex = 1
                                                txt_Texto.Text = c_Componente.Text
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
