' Handles the entity field of the cooperative settlement form: typing, validating and searching
' for an entity, then showing its name with phone and credit-limit text in the label beside it. It
' also sets up the form when it is shown. Validation queries SEL_ENTIDADES by code or cleaned
' CPF/CNPJ, fills the code and name, then calls Get_Dados_Padrao_Entidade. That method queries
' TBL_ENTIDADES again by the code now in the field. Non-numeric text, the search key or the search
' button all open frm_PesqEntidades and then run the same data load.
Imports ADODB
Imports System.Windows.Forms
Imports StrPad
Imports DataHelper
Imports nMivorio.TabOrder

Partial Public Class frm_Financeiro_Acerto_Cooperados
    Inherits System.Windows.Forms.Form

    Private Sub txt_Entidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The search key reuses the button handler, so keyboard and button open the same
            ' search and load the same data.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' Text equal to txt_DescCampo skips validation completely, leaving the label and error
            ' icon as they are.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            ' Numeric text is tried both as the entity code and as a cleaned CPF/CNPJ. For
            ' example, "123" matches CD_ENTIDADE 123 or a document equal to '123'.
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                ' DoEvents lets the status text paint before the blocking query runs.
                Application.DoEvents()
                Dim Rst_Pesq As Recordset = New Recordset
                With Rst_Pesq
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim _SQL As String = "SELECT CD_ENTIDADE, " & _
                                                "DS_ENTIDADE, " & _
                                                "VL_LIMITE, " & _
                                                "DS_OBS, " & _
                                                "NR_DDD, " & _
                                                "NR_TELEFONE " & _
                                           "FROM DBO.SEL_ENTIDADES " & _
                                          "WHERE (CD_ENTIDADE = " & txt_Entidade.Text & " " & _
                                             "OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Entidade.Text & "')"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, _SQL)
                    _SQL = String.Empty
                    ' With no match, the error icon is set and Cancel keeps focus in the field
                    ' until it is corrected.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Replacing the typed text with the stored code turns a CPF/CNPJ entry
                        ' into a code. Get_Dados_Padrao_Entidade then queries with that code. If
                        ' several rows match, the first one wins.
                        txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' This runs after the label holds the name, so the phone and limit text
                        ' are appended to it.
                        Get_Dados_Padrao_Entidade()
                    End If
                    .Close()
                End With
                Rst_Pesq = Nothing
            Else
                ' Non-numeric text opens the search form. Afterwards the field is checked again:
                ' if it is still not numeric, it is cleared and flagged. Cancel is not set here,
                ' so focus may still leave the field.
                If Not txt_Entidade.Text = "" Then
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    If Not IsNumeric(txt_Entidade.Text) Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Entidade é obrigatória.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Entidade.Text = lbl_Entidade.Text
                    End If
                    ' When the field was just cleared, Get_Dados_Padrao_Entidade returns at once
                    ' because of its numeric check.
                    Get_Dados_Padrao_Entidade()
                Else
                    ' An empty field clears the label and the error icon without cancelling, so
                    ' the entity can be left blank at this step.
                    lbl_Entidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            Get_Dados_Padrao_Entidade()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Appends to lbl_Entidade instead of replacing it, so the result depends on the label holding
    ''' just the entity name when this is called.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Entidade()
        Try
            If Not IsNumeric(txt_Entidade.Text) Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Entidade."
            Application.DoEvents()

            Dim Rst_Pesq As Recordset = New Recordset
            Dim _SQL As String = ""

            With Rst_Pesq
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                _SQL = "SELECT DS_OBS, NR_DDD, NR_TELEFONE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE  = " & txt_Entidade.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, _SQL)
                _SQL = String.Empty

                ' When no row is found, the label and the user see nothing new.
                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        If Not Trim(.Fields("DS_OBS").Value) = "" Then
                            ' Non-blank notes appear in a modal box before the label is extended.
                            MsgBox(.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
                        End If
                    End If

                    'Checa a existência de registro de DDD para atribuir os valores correspodentes dos valores DDD e Número de Telefone para o campo Telefones
                    If Not IsDBNull(.Fields("NR_DDD").Value) Then
                        If Not Trim(.Fields("NR_DDD").Value) = "" Then
                            ' With NR_DDD "11" and NR_TELEFONE "5555", the label becomes "Name -
                            ' (11)-5555". A phone with a null or blank DDD is not shown.
                            lbl_Entidade.Text = lbl_Entidade.Text & " - (" & .Fields("NR_DDD").Value & ")-" & .Fields("NR_TELEFONE").Value
                        End If
                    End If
                    ' The credit-limit text is added, after a space, whenever a row was found,
                    ' whether or not a phone was shown.
                    lbl_Entidade.Text &= " " & Get_Limite_Credito_Extenso(txt_Entidade.Text)
                End If

                .Close()
            End With

            Rst_Pesq = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on Shown, which fires after the form first appears. Field formatting is applied last,
    ''' after the saved settings are loaded.
    ''' </summary>
    Private Sub frm_Financeiro_Acerto_Cooperados_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Dicas_BarraMenu(Me, nav_Bar)
        Alinha_Header()
        Carrega_Imagens()
        Carrega_Configuracoes_Formulario(Me)
        Formata_Campos()
    End Sub

    Private Sub Carrega_Imagens()
        Try
            ' Images come by index from the main form's shared list. An index outside the list
            ' throws and ends up in Trata_Erros.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Baixar.Image = frm_Principal.img_Menus.Images(11)

            ' The navigation bar is given the whole list rather than single images.
            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
