' Runs the e-mail configuration form's event handling: toolbar clicks, focus prompts, keystroke
' filters, field validation and placeholder insertion into e-mail templates. Toolbar buttons act
' only by sending a keystroke through SendKeys, so a click takes the same path as the keyboard
' shortcut. The branch code is looked up in TBL_EMPRESAS_FILIAIS for the company in
' Variaveis.Codigo_Empresa, and its description goes into lbl_Filial. Before calling
' Centra_Pesquisa the form writes its name to frm_Nome, and on Shown it runs Localizar when
' frm_Nome is CHAMOU_CADASTRO and Codigo_Pesquisado is positive. Handler errors are caught and
' passed to Trata_Erros.
Partial Public Class frm_Email_Configuracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each toolbar handler below follows one pattern: it looks up the key description for its
    ''' action code with Busca_Descricao_Tecla and sends it wrapped in braces, so the form reacts
    ''' exactly as if the user had pressed that key.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' SendKeys treats text inside braces as a named key, so a lookup result of F2 would be
            ' sent as {F2}; an unbraced name would be typed as literal characters instead.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As Exception
            ' The message gets a second line naming the running handler, read through reflection,
            ' so the error report shows which event failed; the form name tells Trata_Erros which
            ' screen it came from.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other toolbar buttons, this one records its caller before sending the key.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou must be set before the keystroke is sent, so whatever runs in response to
            ' the search key already finds this form's name there.
            frm_Chamou = Me.Name
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' The information button uses the Cd_InfoTab code; its name does not follow the Cd_
            ' pattern of the other buttons.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Shown fires once, after the form is first displayed, so Localizar runs on controls that are
    ''' already visible.
    ''' </summary>
    Private Sub frm_Email_Configuracao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' frm_Nome is the same shared value that btn_Filial_Click and
            ' btn_Historico_Alteracoes_Click set to this form's name; only the value
            ' CHAMOU_CADASTRO leads to a load here, and any other value leaves the form unchanged.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' A code of zero or less means there is nothing to load, so Localizar is
                    ' skipped.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ' The last argument is 1 on the three fields whose KeyPress goes through Numeros (Filial,
        ' Porta_Email, Porta) and 0 on the free-text fields; SemFocus gets 1 everywhere.
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code, so
        ' the filter decides which keys reach the text box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key in the branch field opens the same branch search as the button beside it.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The KeyEventArgs is passed as the EventArgs parameter, which is allowed because
                ' KeyEventArgs derives from EventArgs.
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validation has four outcomes: empty text shows a required error, text equal to txt_DescCampo
    ''' does nothing, numeric text is looked up in the database, and anything else clears the
    ''' description and shows the required error.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' An empty field gets an error icon but e.Cancel stays False, so focus may still leave
            ' the field.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Filial.Text = txt_DescCampo Then
            Else
                ' The SQL below is built only after this IsNumeric check passes, so only text that
                ' VB accepts as a number goes into the WHERE clause.
                If IsNumeric(txt_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    ' DoEvents lets the status bar repaint with the wait message before the query
                    ' blocks the UI thread.
                    Application.DoEvents()
                    Dim rst As New ADODB.Recordset
                    Dim ssql As String
                    With rst
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes ADO fetch the rows locally, so RecordCount
                        ' holds the true count rather than -1.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' The branch must belong to the current company; a branch code from
                        ' another company counts as not found.
                        ssql = "SELECT DS_FILIAL " &
                               "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                               "WHERE CD_FILIAL = " + txt_Filial.Text +
                               " AND CD_EMPRESA = " + CStr(Variaveis.Codigo_Empresa)
                        ' The method and form names are passed along with the query so
                        ' Abrir_RecordSet can tag what it reports with the caller.
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, ssql)
                        ssql = ""
                        ' With a client cursor, zero here means no matching branch for this
                        ' company.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling Validating keeps focus in the branch field until a valid
                            ' code is entered or the text changes to a case that does not cancel.
                            e.Cancel = True
                        Else
                            ' Reads the first row's DS_FILIAL; if the table held more than one
                            ' matching row, the others would be ignored.
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            ' An empty message clears any earlier error icon on the field.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        ' The recordset is closed in both branches so no cursor stays open on
                        ' CnBanco.
                        .Close()
                        rst = Nothing
                    End With
                Else
                    ' Non-numeric text clears the previously shown branch name, so lbl_Filial
                    ' never describes a code that is no longer in the field.
                    lbl_Filial.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' Written before the search opens, so the shared frm_Nome identifies this form as the
            ' caller when the search returns.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each GotFocus/LostFocus pair below passes its control and a prompt text to ComFocus on entry
    ''' and calls SemFocus on exit.
    ''' </summary>
    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus
        ComFocus(Me, txt_Email, "Endereço de Email.", 0)
    End Sub
    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        SemFocus(Me, txt_Email, 1)
    End Sub

    Private Sub txt_Nome_Conta_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nome_Conta_Email.GotFocus
        ComFocus(Me, txt_Nome_Conta_Email, "Nome da Conta de Email.", 0)
    End Sub
    Private Sub txt_Nome_Conta_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nome_Conta_Email.LostFocus
        SemFocus(Me, txt_Nome_Conta_Email, 1)
    End Sub

    Private Sub txt_Email_Senha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Senha.GotFocus
        ComFocus(Me, txt_Email_Senha, "Senha do Email.", 0)
    End Sub
    Private Sub txt_Email_Senha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Senha.LostFocus
        SemFocus(Me, txt_Email_Senha, 1)
    End Sub

    Private Sub txt_Titulo_Padrao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Titulo_Padrao.GotFocus
        ComFocus(Me, txt_Titulo_Padrao, "Título Padrão do Email.", 0)
    End Sub
    Private Sub txt_Titulo_Padrao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Titulo_Padrao.LostFocus
        SemFocus(Me, txt_Titulo_Padrao, 1)
    End Sub

    Private Sub txt_Cabecalho_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cabecalho_Email.GotFocus
        ComFocus(Me, txt_Cabecalho_Email, "Informações Padrão Cabeçalho Email.", 0)
    End Sub
    Private Sub txt_Cabecalho_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cabecalho_Email.LostFocus
        SemFocus(Me, txt_Cabecalho_Email, 1)
    End Sub

    Private Sub txt_Rodape_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Rodape_Email.GotFocus
        ComFocus(Me, txt_Rodape_Email, "Informações Padrão Rodapé Email.", 0)
    End Sub
    Private Sub txt_Rodape_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Rodape_Email.LostFocus
        SemFocus(Me, txt_Rodape_Email, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_Cod holds a number, so a blank or new record
        ' opens nothing; this handler has no error trap, so an exception here is not passed to
        ' Trata_Erros.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_SMTP_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SMTP_Email.GotFocus
        ComFocus(Me, txt_SMTP_Email, "Nome do SMTP Padrão.", 0)
    End Sub
    Private Sub txt_SMTP_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SMTP_Email.LostFocus
        SemFocus(Me, txt_SMTP_Email, 1)
    End Sub

    Private Sub txt_Porta_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porta_Email.GotFocus
        ComFocus(Me, txt_Porta_Email, "Número da Porta Padrão.", 1)
    End Sub
    Private Sub txt_Porta_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porta_Email.LostFocus
        SemFocus(Me, txt_Porta_Email, 1)
    End Sub
    Private Sub txt_Porta_Email_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Porta_Email.KeyPress
        ' Same Numeros filter as the branch field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Porta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porta.GotFocus
        ComFocus(Me, txt_Porta, "Número da Porta.", 1)
    End Sub
    Private Sub txt_Porta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porta.LostFocus
        SemFocus(Me, txt_Porta, 1)
    End Sub
    Private Sub txt_Porta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Porta.KeyPress
        ' Same Numeros filter as the branch field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Never sets e.Cancel, so focus always moves on; empty text fails IsNumeric and shows the
    ''' error, and text equal to txt_DescCampo leaves the icon as it is.
    ''' </summary>
    Private Sub txt_Porta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Porta.Validating
        Try
            If txt_Porta.Text = txt_DescCampo Then
            ElseIf IsNumeric(txt_Porta.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Porta, "O da Porta de Configuração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Any numeric text, including a negative or very large one, clears the icon; no
                ' range check is made.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Porta, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' These three handlers never raise an error themselves; they only clear the icon once the
    ''' field holds non-blank text, and blank or all-space text leaves the current icon as it is.
    ''' </summary>
    Private Sub txt_Email_Senha_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Email_Senha.Validating
        If Trim(txt_Email_Senha.Text) <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Email_Senha, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_SMTP_Email_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SMTP_Email.Validating
        If Trim(txt_SMTP_Email.Text) <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_SMTP_Email, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Porta_Email_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Porta_Email.Validating
        If Trim(txt_Porta_Email.Text) <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Porta_Email, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Each template menu item appends its bracketed token to the focused control, only when that
    ''' control is one of the six title, header or footer template boxes; for any other focused
    ''' control the click does nothing.
    ''' </summary>
    Private Sub mnu_Titulo_NrDocumento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_NrDocumento.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                ' The token is always added at the end of the text, not at the caret, and the
                ' leading comma is added even to empty text: "" becomes ", NR. DOCUMENTO:
                ' [NR_DOCUMENTO]" and "PEDIDO" becomes "PEDIDO, NR. DOCUMENTO: [NR_DOCUMENTO]".
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", NR. DOCUMENTO: [NR_DOCUMENTO]"
        End Select
    End Sub

    Private Sub mnu_Titulo_DtEmissao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_DtEmissao.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                ' Same rule as above, with the [DT_EMISSAO] token.
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", DATA EMISSAO: [DT_EMISSAO]"
        End Select
    End Sub

    Private Sub mnu_Titulo_VlTotal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_VlTotal.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                ' Same rule, with the [VL_TOTAL] token.
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", VL TOTAL: [VL_TOTAL]"
        End Select
    End Sub

    Private Sub mnu_Titulo_Cliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_Cliente.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", CLIENTE: [DS_CLIENTE]"
        End Select
    End Sub

    Private Sub mnu_Titulo_CNPJCliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_CNPJCliente.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", CPFCNPJ: [NR_CPFCNPJ_CLIENTE]"
        End Select
    End Sub

    Private Sub mnu_Titulo_CNPJEmpresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_CNPJEmpresa.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                ' This label has two spaces before its token, unlike the other menu items.
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", CPFCNPJ FILIAL:  [NR_CPFCNPJ_FILIAL]"
        End Select
    End Sub

    Private Sub mnu_Titulo_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_Empresa.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", FILIAL: [DS_FILIAL]"
        End Select
    End Sub

    Private Sub mnu_Titulo_NrTelefone_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_NrTelefone_Empresa.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", TELEFONE FILIAL: [NR_TELEFONE_FILIAL]"
        End Select
    End Sub

    Private Sub mnu_Titulo_Serie_NF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_Serie_NF.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                ' Same rule as the other template items, with the [NR_SERIE] token.
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", SÉRIE: [NR_SERIE]"
        End Select
    End Sub


    Private Sub mnu_Titulo_Observacoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Titulo_Observacoes.Click
        Select Case Me.ActiveControl.Name
            Case "txt_Rodape_Email_NFSe", "txt_Cabecalho_Email_NFSe", "txt_Titulo_Padrao_NFSe", "txt_Titulo_Padrao", "txt_Cabecalho_Email", "txt_Rodape_Email"
                ' Same rule, with the [DS_OBS] token; the bracketed names are kept exactly as
                ' written, and any change must keep the square brackets.
                Me.ActiveControl.Text = Me.ActiveControl.Text & ", OBS: [DS_OBS]"
        End Select
    End Sub

    ''' <summary>
    ''' The NFS-e template boxes use the same ComFocus/SemFocus pattern and appear in the menu
    ''' handlers' list of six accepted controls.
    ''' </summary>
    Private Sub txt_Titulo_Padrao_NFSe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Titulo_Padrao_NFSe.GotFocus
        ComFocus(Me, txt_Titulo_Padrao_NFSe, "Título Padrão do Email NFS-e.", 0)
    End Sub

    Private Sub txt_Titulo_Padrao_NFSe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Titulo_Padrao_NFSe.LostFocus
        SemFocus(Me, txt_Titulo_Padrao_NFSe, 1)
    End Sub

    Private Sub txt_Cabecalho_Email_NFSe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cabecalho_Email_NFSe.GotFocus
        ComFocus(Me, txt_Cabecalho_Email_NFSe, "Informações Padrão Cabeçalho Email NFS-e.", 0)
    End Sub

    Private Sub txt_Cabecalho_Email_NFSe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cabecalho_Email_NFSe.LostFocus
        SemFocus(Me, txt_Cabecalho_Email_NFSe, 1)
    End Sub

    Private Sub txt_Rodape_Email_NFSe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Rodape_Email_NFSe.GotFocus
        ComFocus(Me, txt_Rodape_Email_NFSe, "Informações Padrão Rodapé Email NFS-e.", 0)
    End Sub

    Private Sub txt_Rodape_Email_NFSe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Rodape_Email_NFSe.LostFocus
        SemFocus(Me, txt_Rodape_Email_NFSe, 1)
    End Sub
End Class
