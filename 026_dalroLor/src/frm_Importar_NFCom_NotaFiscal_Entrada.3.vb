' Handles keyboard, focus and validation events for the code fields of the NFCom entry-import
' form, and validates its stock-nature, wallet and payment-form codes. Each code field follows the
' same path. KeyPress passes typed characters through Funcoes.Numeros, and the key in
' Variaveis.Cd_Campo_Pesq runs the matching search button. Validating resolves the typed code
' through FuncoesPraticagem.BuscaNomePesquisaSecundaria, which writes the description into the
' paired label. The lookups share the global company code, the CnBanco connection and the
' form-level _configuracoesPadraoSistema settings, and they report problems through
' frm_Principal.ErrorProvider or Trata_Erros.
Partial Class frm_Importar_NFCom_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Natureza de Estoques Dentro UF"
    ''' <summary>
    ''' Pressing the configured search key acts like clicking the search button, so the lookup opens
    ''' without the mouse; the KeyEventArgs is passed on as the click's EventArgs.
    ''' </summary>
    Private Sub txt_CME_DUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_DUF.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_CME_DUF_Click(sender, e)
        End If

    End Sub
    Private Sub txt_CME_DUF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_DUF.KeyPress

        ' Each typed character is replaced by the character whose code Funcoes.Numeros returns for
        ' it, so that one function decides which keystrokes every code field in this form accepts.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_CME_DUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_DUF.Validating

        Try

            ' Text equal to Variaveis.txt_DescCampo skips the lookup through the empty If branch;
            ' any other text is handed to the search.
            If txt_CME_DUF.Text = Variaveis.txt_DescCampo Then
            Else

                AtualizarStatusProcessamento("Aguarde... Pesquisando Natureza Dentro UF.")
                ' Natures here are limited to CD_TRANSACAO = 2 with X_FATURAMENTO = 1 and carry no
                ' company condition, unlike ValidarCampoCME, which uses CD_TRANSACAO = 1 and the
                ' current company.
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_CME_DUF.Text, "TBL_CME", lbl_CME_DUF, txt_CME_DUF, "DS_CME", "CD_CME", "CD_TRANSACAO = 2 AND X_FATURAMENTO = 1", False, False)
            End If

        Catch ex As System.Exception
            ' The exception is caught so a failed lookup never escapes the Validating event.
            ' e.Cancel is left alone, so focus still moves on, and the message names the handler
            ' through reflection.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Grade Tributária"
    Private Sub txt_Grade_Tributaria_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grade_Tributaria.GotFocus

        ' Most fields in this form pair ComFocus on GotFocus with SemFocus on LostFocus; the help
        ' text passed here is what the user sees for the field, and the last argument varies
        ' between fields as given.
        Call Procedures.ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.", 0)

    End Sub
    Private Sub txt_Grade_Tributaria_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grade_Tributaria.LostFocus

        Call Procedures.SemFocus(Me, txt_Grade_Tributaria, 1)

    End Sub
    Private Sub txt_Grade_Tributaria_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_Grade_Tributaria_Click(sender, e)
        End If

    End Sub
    Private Sub txt_Grade_Tributaria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Grade_Tributaria_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grade_Tributaria.Validating
        Try

            ' The skip test matches the other lookups, so a field showing txt_DescCampo is never
            ' searched.
            If txt_Grade_Tributaria.Text = Variaveis.txt_DescCampo Then
            Else

                AtualizarStatusProcessamento("Aguarde... Pesquisando Grade Tributária.")
                ' This lookup passes an empty filter string, where the account and history lookups
                ' pass company or active-flag conditions.
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_Grade_Tributaria.Text, "TBL_GRADE_TRIBUTARIA", lbl_Grade_Tributaria, txt_Grade_Tributaria, "DS_GRADE", "CD_GRADE", "", False, False)

            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Conta Contábil"
    Private Sub txt_Conta_Contabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.GotFocus

        ' The help text names the field; the trailing argument is 1 here but 0 for the tax grid
        ' and history fields.
        Call Procedures.ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil para Crédito.", 1)

    End Sub
    Private Sub txt_Conta_Contabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.LostFocus

        Call Procedures.SemFocus(Me, txt_Conta_Contabil, 1)

    End Sub
    Private Sub txt_Conta_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_Conta_Contabil_Click(sender, e)
        End If

    End Sub
    Private Sub txt_Conta_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Conta_Contabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try

            If txt_Conta_Contabil.Text = Variaveis.txt_DescCampo Then
            Else

                AtualizarStatusProcessamento("Aguarde... Pesquisando Tabela Contábil.")
                ' Accounts are limited to the current company, with Variaveis.Codigo_Empresa
                ' concatenated into the filter, plus X_TIPO = 0 and X_ATIVO = 1. The eighth
                ' argument is True here and for the history and stock-nature lookups, and False in
                ' the other fixed-value calls in this file.
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_Conta_Contabil.Text, "TBL_CONTABIL_PLANO_CONTAS", lbl_Conta_Contabil, txt_Conta_Contabil, "DS_CONTA", "CD_CONTA", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND (X_TIPO = 0) AND (X_ATIVO = 1)", True, False)

            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Historico Contábil"
    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus

        Call Procedures.ComFocus(Me, txt_Historico, "Código do Histórico.", 0)

    End Sub
    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus

        Call Procedures.SemFocus(Me, txt_Historico, 1)

    End Sub
    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_Historico_Click(sender, e)
        End If

    End Sub
    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try

            If txt_Historico.Text = Variaveis.txt_DescCampo Then
            Else

                AtualizarStatusProcessamento("Aguarde... Pesquisando Histórico Contábil.")
                ' History codes are filtered only by X_ATIVO = 1, with no company condition.
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_Historico.Text, "TBL_CONTABIL_HISTORICO", lbl_Historico, txt_Historico, "DS_HISTORICO", "CD_HISTORICO", "X_ATIVO = 1", True, False)

            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Observação SPED"
    Private Sub txt_ObsSped_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.GotFocus

        Call Procedures.ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)

    End Sub
    Private Sub txt_ObsSped_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.LostFocus

        Call Procedures.SemFocus(Me, txt_OBSSped, 1)

    End Sub
    Private Sub txt_ObsSped_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBSSped.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_ObsSped_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBSSped.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_ObsSped_Click(sender, e)
        End If

    End Sub
    Private Sub txt_ObsSped_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating
        Try

            If txt_OBSSped.Text = Variaveis.txt_DescCampo Then
            Else

                AtualizarStatusProcessamento("Aguarde... Pesquisando Observação SPED.")
                ' Observations come from TBL_MENSAGENS with an empty filter string, with
                ' DS_MENSAGEM shown in lbl_OBSSped.
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_OBSSped.Text, "TBL_MENSAGENS", lbl_OBSSped, txt_OBSSped, "DS_MENSAGEM", "CD_MENSAGEM", "", False, False)

            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Chave NFCom"
    Private Sub txt_Chave_NFCom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chave_NFCom.GotFocus

        Call Procedures.ComFocus(Me, txt_Chave_NFCom, "Número da Chave da NFCom.", 0)

    End Sub
    Private Sub txt_Chave_NFCom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chave_NFCom.LostFocus

        Call Procedures.SemFocus(Me, txt_Chave_NFCom, 1)

    End Sub
    Private Sub txt_Chave_NFCom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Chave_NFCom.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Chave_NFCom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Chave_NFCom.Validating

        ' The error is cleared first, so blank text or text equal to Variaveis.txt_DescCampo ends
        ' with no error icon.
        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFCom, "", ErrorIconAlignment.MiddleLeft)

        If txt_Chave_NFCom.Text <> Variaveis.txt_DescCampo Then
            If Trim(txt_Chave_NFCom.Text) <> "" Then
                ' Len counts every character, spaces included, while the blank test trims. For
                ' example, 43 characters set the message and 44 clear it, and "   " counts as
                ' blank and leaves no error.
                If Len(txt_Chave_NFCom.Text) <> 44 Then
                    ' Only the icon message is set; e.Cancel is untouched, so the user can still
                    ' leave the field with a key of the wrong length.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFCom, "Número da Chave da NFCom deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFCom, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        End If

    End Sub
#End Region

#Region "Tabela Contabil"
    ''' <summary>
    ''' The accounting-table field has no focus handlers here, only key filtering, the search key
    ''' and validation.
    ''' </summary>
    Private Sub txtTabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtTabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabil.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btnTabelaContabil_Click(sender, e)
        End If
    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        Try

            ' This is the same skip rule as the other lookups, written as an early exit; Exit Sub
            ' inside Try leaves the method without reaching the Catch.
            If txtTabelaContabil.Text = Variaveis.txt_DescCampo Then Exit Sub

            AtualizarStatusProcessamento("Aguarde... Pesquisando Tabela Contábil.")
            ' No filter condition is passed, so the match depends only on CD_TABELA_CONTABIL.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Contas Gerenciais"

    Private Sub txtContaGerencial_GotFocus(sender As Object, e As EventArgs) Handles txtContaGerencial.GotFocus
        ' Here the call omits Call, but it behaves exactly as in the other GotFocus handlers.
        Procedures.ComFocus(Me, txtContaGerencial, "Conta Gerencial", 1)
    End Sub

    Private Sub txtContaGerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaGerencial.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btnContaGerencial_Click(sender, e)
        End If
    End Sub

    Private Sub txtContaGerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaGerencial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaGerencial_LostFocus(sender As Object, e As EventArgs) Handles txtContaGerencial.LostFocus
        Procedures.SemFocus(Me, txtContaGerencial, 1)
    End Sub

    Private Sub txtContaGerencial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaGerencial.Validating
        ' e is not passed to ValidarCampoContaGerencial, so whatever that method finds, this
        ' handler never cancels the focus change.
        ValidarCampoContaGerencial()
    End Sub

#End Region

#Region "Centro de Custo"

    Private Sub txtCentroCusto_GotFocus(sender As Object, e As EventArgs) Handles txtCentroCusto.GotFocus
        Procedures.ComFocus(Me, txtCentroCusto, "Centro de Custo", 1)
    End Sub

    Private Sub txtCentroCusto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCentroCusto.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btnCentroCusto_Click(sender, e)
        End If
    End Sub

    Private Sub txtCentroCusto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCentroCusto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCentroCusto_LostFocus(sender As Object, e As EventArgs) Handles txtCentroCusto.LostFocus
        Procedures.SemFocus(Me, txtCentroCusto, 1)
    End Sub

    Private Sub txtCentroCusto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCentroCusto.Validating
        Try
            If txtCentroCusto.Text = Variaveis.txt_DescCampo Then Exit Sub
            AtualizarStatusProcessamento("Aguarde... Pesquisando Centro de Custos.")
            ' Cost centers are read from SEL_CUSTOS_CENTRO_CUSTOS for the current company and
            ' active rows. The eighth argument comes from
            ' _configuracoesPadraoSistema.DesdobramentoCustoObrigatorio instead of a fixed value,
            ' so that setting drives what the search does with it.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtCentroCusto.Text, "SEL_CUSTOS_CENTRO_CUSTOS", lblCentroCusto, txtCentroCusto, "DS_CENTRO_CUSTO", "CD_CENTRO_CUSTO", $"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND X_ATIVO = 1", _configuracoesPadraoSistema.DesdobramentoCustoObrigatorio, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ARQUIVO XML"
    Private Sub ed_ArquivoXML_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_ArquivoXML.GotFocus

        ' The XML file field only has focus handling in this file; no key or validation handler is
        ' attached to it here.
        Call Procedures.ComFocus(Me, ed_ArquivoXML, "Arquivo XML da NFCom.", 0)

    End Sub
    Private Sub ed_ArquivoXML_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_ArquivoXML.LostFocus

        Call Procedures.SemFocus(Me, ed_ArquivoXML, 1)

    End Sub
#End Region

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked

        ' These shared globals are set before CentraMDIFilho_Modal runs, so the form it opens can
        ' find them already assigned; the order must stay.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        ' A blank or non-numeric sub-group code leaves Codigo_Pesquisado with whatever value it
        ' already held; "12" stores 12.
        If IsNumeric(txt_SubGrupo.Text) Then
            Variaveis.Codigo_Pesquisado = CLng(txt_SubGrupo.Text)
        End If

        Call CentraMDIFilho_Modal(frm_Materiais_SubGrupo)

    End Sub

    Private Sub dgv_Pesquisa_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.CurrentCellDirtyStateChanged
        ' A DataGridView check-box edit stays uncommitted until the cell is left. Committing on
        ' the dirty-state change makes a click in the Selecionar column update the cell value at
        ' once, so code reading it sees the new state.
        If dgv_Pesquisa.CurrentCell.ColumnIndex = dgv_Pesquisa.Columns("Selecionar").Index Then
            dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        ' Each selection change in dgv_Pesquisa reruns AtualizarGridItens.
        AtualizarGridItens()
    End Sub

    ''' <summary>
    ''' Checks the stock-nature code and decides whether the account and history fields can be
    ''' edited. It takes no CancelEventArgs, so it reports only through the error icon and never
    ''' keeps focus in txt_CME.
    ''' </summary>
    Private Sub ValidarCampoCME()
        Try
            If txt_CME.Text = "" Then
                ' An empty code exits before the enable block below, so the account and history
                ' controls keep their previous state.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_CME.Text = ""
                Exit Sub
            End If

            If txt_CME.Text = Variaveis.txt_DescCampo Then Exit Sub

            AtualizarStatusProcessamento("Aguarde... Pesquisando Natureza de Estoque.")

            ' The search result is used as a found flag; the nature must have CD_TRANSACAO = 1 and
            ' belong to the current company.
            Dim existeRegistro = FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_CME.Text, "TBL_CME", lbl_CME, txt_CME, "DS_CME", "CD_CME", "CD_TRANSACAO = 1 AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, True, False)

            Dim possuiConta As Boolean = False
            Dim codigoCME As Long
            ' The flag is read only when the nature was found and the text parses as a Long.
            ' InvariantCulture writes the number the same way under any user culture before it
            ' goes into the SQL.
            If existeRegistro AndAlso Long.TryParse(txt_CME.Text, codigoCME) Then
                ' Any nonzero X_INFORMAR_CONTA_CTB_ENTRADAS counts as true; the query repeats the
                ' transaction and company conditions used by the search.
                possuiConta = _repositorioBase.BuscarPorQuery(Of Integer)("SELECT X_INFORMAR_CONTA_CTB_ENTRADAS FROM TBL_CME WHERE CD_CME = " & codigoCME.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND (CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")") <> 0
            End If

            ' possuiConta can only be True when existeRegistro is True, so each expression equals
            ' possuiConta. A found nature with flag 1 enables the controls; flag 0 or no match
            ' disables them.
            lab_Conta_Contabil.Enabled = If(Not existeRegistro, False, possuiConta)
            txt_Conta_Contabil.Enabled = If(Not existeRegistro, False, possuiConta)
            lbl_Conta_Contabil.Enabled = If(Not existeRegistro, False, possuiConta)
            btn_Conta_Contabil.Enabled = If(Not existeRegistro, False, possuiConta)

            ' The history controls follow the same rule as the account controls, so within this
            ' method both groups switch together.
            lab_Historico.Enabled = If(Not existeRegistro, False, possuiConta)
            txt_Historico.Enabled = If(Not existeRegistro, False, possuiConta)
            lbl_Historico.Enabled = If(Not existeRegistro, False, possuiConta)
            btn_Historico.Enabled = If(Not existeRegistro, False, possuiConta)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the wallet code to its description. Unlike ValidarCampoCME it receives the caller's
    ''' CancelEventArgs, and it sets Cancel only when a numeric code matches no row; empty or
    ''' non-numeric text shows the required message without cancelling.
    ''' </summary>
    Private Sub ValidarCampoCarteira(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If txt_Carteira.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                AtualizarStatusProcessamento("Aguarde... Pesquisando Carteira.")

                ' With a client-side cursor, ADO reports the real RecordCount, which the zero-row
                ' test below depends on.
                Dim Rst_Carteira As New ADODB.Recordset : Rst_Carteira.ActiveConnection = CnBanco : Rst_Carteira.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim sql As String

                ' With ValidarClientesFilial on, the SQL comes from
                ' Funcoes.ValidarFiliaisCarteira, and it must return a DS_CARTEIRA column because
                ' that field is read below.
                If _configuracoesPadraoSistema.ValidarClientesFilial Then
                    sql = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    ' This branch is reached only after IsNumeric accepted the text, and only
                    ' wallets with X_ATIVO = 1 match.
                    sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, Rst_Carteira, sql)

                sql = String.Empty

                If Rst_Carteira.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancel keeps focus in txt_Carteira until a code that matches a row is
                    ' entered.
                    e.Cancel = True
                Else

                    ' The first row's DS_CARTEIRA becomes the description, and the icon is cleared
                    ' right after.
                    lbl_Carteira.Text = Rst_Carteira.Fields("DS_CARTEIRA").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The recordset is closed on both the found and not-found branches before its
                ' reference is released.
                Rst_Carteira.Close()
                Rst_Carteira = Nothing
            Else
                ' Text such as "abc" clears the description and reuses the required-field message,
                ' without cancelling.
                lbl_Carteira.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ValidarCampoCarteira for the payment-form code, with the same
    ''' cancel rule: only a numeric code with no matching row sets Cancel.
    ''' </summary>
    Private Sub ValidarCampoFormaPagamento(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If txt_FrPagto.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then

                AtualizarStatusProcessamento("Aguarde... Pesquisando Forma de Pagamento.")

                Dim Rst_FrPagto As New ADODB.Recordset : Rst_FrPagto.ActiveConnection = CnBanco : Rst_FrPagto.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim sql As String

                ' The query built by Funcoes.ValidarFiliaisFormaPagamento must return a
                ' DS_FORMA_PAGAMENTO column, because that field is read below.
                If _configuracoesPadraoSistema.ValidarClientesFilial Then
                    sql = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, Rst_FrPagto, sql)

                sql = String.Empty

                ' A client-side cursor is set above, so zero here means no active payment form
                ' matched the code.
                If Rst_FrPagto.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Setting Cancel holds focus in txt_FrPagto until the code resolves.
                    e.Cancel = True
                Else

                    lbl_FrPagto.Text = Rst_FrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                End If

                Rst_FrPagto.Close()
                Rst_FrPagto = Nothing
            Else
                ' Non-numeric text clears the description and shows the required message, but
                ' focus may still leave.
                lbl_FrPagto.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
