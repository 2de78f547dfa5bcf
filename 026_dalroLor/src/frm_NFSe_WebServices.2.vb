' Edits the NFS-e web service settings on a Windows Forms screen: the XSD schema file name, the
' web service address and the branch code. Load applies user permissions, reads integration
' settings into three fields and sets the toolbar images. It then binds the TbNFeConfiguracoes
' recordset to the shared connection and calls Novo(0). Toolbar buttons do no work themselves:
' each sends a keystroke through SendKeys, so a click and the matching shortcut key take the same
' path. Field checks mark problems on frm_Principal.ErrorProvider, and FormClosing consults that
' provider to decide whether the form may close.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_NFSe_WebServices
    Inherits System.Windows.Forms.Form

    ' Tool bar images (indexes of frm_Principal.img_Menus, as the other screens use them).
    Private Sub Carrega_Imagens()
        ' Errors are caught here rather than passed up, so a missing image index does not stop the
        ' remaining steps of Load that follow this call.
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip

    ''' <summary>
    ''' These three values are handed together to CarregarConfiguracoesIntegracao during Load.
    ''' </summary>
    Dim cdRaisMunicipio As Integer
    Dim integracaoPE As Boolean
    Dim ambiente As Integer

    Private Sub frm_NFSe_WebServices_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try

            ' Passes each form-level key press, together with the form itself, to the shared
            ' Enter_Tab routine.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try

            ' Braces make SendKeys treat the text as a named key. If Busca_Descricao_Tecla returns
            ' a name such as F5 for Cd_Novo, the string sent is {F5}, so the click behaves like
            ' pressing that shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Stores this form's name before the key goes out, so whatever handles the search key
            ' can read which form sent it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NFSe_WebServices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are applied first, and the same TbPermissoes recordset is read again in
            ' FormClosing for X_Alterar.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call CarregarConfiguracoesIntegracao(cdRaisMunicipio, integracaoPE, ambiente)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The shared recordset gets the open connection and a client-side cursor here, before
            ' Novo(0) runs as the last load step.
            TbNFeConfiguracoes.ActiveConnection = CnBanco
            TbNFeConfiguracoes.CursorLocation = CursorLocationEnum.adUseClient

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NFSe_WebServices_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Only users with X_Alterar set go through the save prompt and the error check; for
            ' other users the form closes with neither.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' The save prompt appears only while the Edit button is disabled; with it enabled,
                ' only the error check below runs.
                If btn_Editar.Enabled = False Then
                    ' The styles add up to a Yes/No/Cancel box: OkCancel (1) plus AbortRetryIgnore
                    ' (2) gives 3, the YesNoCancel value, and DefaultButton3 makes Cancel the
                    ' default choice.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            ' Cancel keeps the form open and returns before the error check runs.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' The form is disposed here directly only when the main MDI window is
                            ' the one closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Reached after Yes, after No, or when no prompt was shown; the close is cancelled
                ' whenever Verifica_ErrorProvider returns True for this form and the shared
                ' provider.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Nothing opens unless lbl_Cod holds a number, and frm_Nome is set to this form's name
        ' before Centra_Pesquisa is called.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Schema_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Schema.GotFocus
        ' Shows the field hint through ComFocus; SemFocus reverses the focus state when the box is
        ' left.
        Call ComFocus(Me, txt_Schema, "Nome do Arquivo XSD de Validação do XML da NFs-e.", 0)
    End Sub

    Private Sub txt_Schema_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Schema.LostFocus
        Call SemFocus(Me, txt_Schema, 1)
    End Sub

    Private Sub txt_Schema_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Schema.KeyPress
        ' Each typed character passes through Letras with False, and whatever it returns is what
        ' the box receives.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Schema_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Schema.Validating
        Try
            ' The check is skipped when the text equals txt_DescCampo. Blank or whitespace-only
            ' text sets the required message and any other text clears it; e.Cancel is never set,
            ' so focus can still leave an empty box.
            If Not txt_DescCampo = txt_Schema.Text Then
                If Trim(txt_Schema.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Schema, "Nome do Arquivo XSD de Validação do XML da NFs-e é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Schema, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Endereco_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Endereco.GotFocus
        Call ComFocus(Me, txt_Endereco, "Informe o Endereço WebService da NFS-e.", 0)
    End Sub

    Private Sub txt_Endereco_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Endereco.LostFocus
        Call SemFocus(Me, txt_Endereco, 1)
    End Sub

    Private Sub txt_Endereco_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Endereco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Endereco.Validating
        Try
            ' Same rule as the schema box: nothing happens when the text equals txt_DescCampo,
            ' blank text is flagged, and focus can still leave.
            If Not txt_DescCampo = txt_Endereco.Text Then
                If Trim(txt_Endereco.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "Endereço WebService da NFS-e é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' The key is turned into its character code, filtered by Numeros and turned back into a
        ' character, so the code Numeros returns becomes the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the branch lookup as if the search
            ' button had been clicked.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try


            ' There are three outcomes. An empty box is flagged but focus may leave. A number with
            ' no match clears the name, is flagged and cancels validation so focus stays.
            ' Non-numeric text clears the name and is flagged without cancelling.
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Not txt_DescCampo = ed_Filial.Text Then
                If IsNumeric(ed_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    ' Lets the status bar repaint with the waiting message before the query blocks
                    ' the UI thread.
                    Application.DoEvents()

                    Dim ss_Sql As String
                    Dim Tb_Temp As New Recordset

                    With Tb_Temp
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count, which
                        ' the zero test below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' The branch is matched by both its code and the current company, so the same
                    ' code registered under another company is not found.
                    ss_Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, ss_Sql)
                    ss_Sql = ""
                    If Tb_Temp.RecordCount = 0 Then
                        lbl_Filial.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first matching row's description is shown next to the code.
                        lbl_Filial.Text = Tb_Temp.Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The temporary recordset is closed and released on both the found and
                    ' not-found paths.
                    Tb_Temp.Close()
                    Tb_Temp = Nothing
                Else
                    lbl_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs)
        Try
            ' Sets frm_Nome to this form's name before Centra_Pesquisa opens frm_PesqFilial with
            ' frm_Filial as its second argument.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

End Class
