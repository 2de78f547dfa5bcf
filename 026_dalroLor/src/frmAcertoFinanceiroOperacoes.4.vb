' Loads, validates and edits one financial settlement operation record on this form.
' RetornarSqlPesquisaOperacao builds the query that loads an operation with the descriptions of
' everything it references. ValidarDadosInformados flags invalid fields through the main form's
' ErrorProvider. ControlarBotoes switches between new, edit and browse modes based on the
' permission flags in _tbPermissoes. Novo, Cancelar and Pesquisar decide whether to save pending
' data through Gravar and then call ControlarBotoes or Localizar. The lookup helpers share
' module-level state: frm_Nome names the caller to the search form, and SelecionouRegistroPesquisa
' and Codigo_Pesquisado carry the chosen record back, so each helper clears the flag before
' opening a search and reads the code only afterwards.
Imports ADODB
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Repositorio.SqlStrings
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Microsoft.Web.WebView2.Core
Imports Mivorio.Empresarial.Repositorio.Tabelas

Partial Public Class frmAcertoFinanceiroOperacoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a single SELECT that returns every operation column plus the descriptions of its
    ''' current accounts, currency, accounting accounts, histories, accounting tables and portfolio.
    ''' The current account, currency and main accounting history use inner joins, so an operation
    ''' missing any of them returns no row. Every other reference is a left join, so an empty code
    ''' only yields a null description. Joins to the chart of accounts also match CD_EMPRESA, so an
    ''' account code resolves only within the operation's own company.
    ''' </summary>
    Private Function RetornarSqlPesquisaOperacao(ByVal codigoOperacao As String) As String
        Dim sql As New StringBuilder()
        sql.AppendLine("SELECT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.*,TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE,DS_MOEDA,TBL_CONTABIL_PLANO_CONTAS.DS_CONTA as DS_CONTA_CONTABIL,TBL_CONTABIL_HISTORICO.DS_HISTORICO as DS_HISTORICO_CONTABIL, ")
        sql.AppendLine("       TBL_CONTABIL_TABELA_CONTABIL.DS_TABELA_CONTABIL, DS_CARTEIRA, CONTA_CONTABIL_TERCEIRO.DS_CONTA as DS_CONTA_CONTABIL_TITULO_TERCEIRO, HISTORICO_CONTABIL_TERCEIRO.DS_HISTORICO as DS_HISTORICO_CONTABIL_TITULO_TERCEIRO,")
        sql.AppendLine(vbTab & "      TABELA_CONTABIL_TERCEIRO.DS_TABELA_CONTABIL as DS_TABELA_CONTABIL_TITULO_TERCEIRO, CONTA_CONTABIL_TROCO.DS_CONTA as DS_CONTA_CONTABIL_TROCO,CONTA_CORRENTE_RESGATE.DS_CONTA_CORRENTE as DS_CONTA_CORRENTE_RESGATE,")
        sql.AppendLine(vbTab & "      HISTORICO_CONTABIL_RESGATE.DS_HISTORICO as DS_HISTORICO_CONTABIL_RESGATE, CONTA_CONTABIL_LANCAMENTO_DIARIO.DS_CONTA as DS_CONTA_CONTABIL_LANCAMENTO_DIARIO,HISTORICO_CONTABIL_LANCAMENTO_DIARIO.DS_HISTORICO as DS_HISTORICO_CONTABIL_LANCAMENTO_DIARIO,")
        sql.AppendLine(vbTab & "      HISTORICO_CONTABIL_TROCO.DS_HISTORICO as DS_HISTORICO_CONTABIL_TROCO, CD_CONTA_CONTABIL_TROCO_SAIDA, CONTA_CONTABIL_TROCO_SAIDA.DS_CONTA AS DS_CONTA_CONTABIL_TROCO_SAIDA ")
        sql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ")
        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_CONTA_CORRENTE ON TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CORRENTE ")
        sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CONTA_CORRENTE as CONTA_CORRENTE_RESGATE ON CONTA_CORRENTE_RESGATE.CD_CONTA_CORRENTE = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CORRENTE_RESGATE ")
        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_MOEDA ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_PLANO_CONTAS ON TBL_CONTABIL_PLANO_CONTAS.CD_CONTA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL AND ")
        sql.AppendLine("                                        TBL_CONTABIL_PLANO_CONTAS.CD_EMPRESA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_EMPRESA ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_PLANO_CONTAS AS CONTA_CONTABIL_TERCEIRO ON CONTA_CONTABIL_TERCEIRO.CD_CONTA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL_TITULO_TERCEIRO AND ")
        sql.AppendLine("                                                                   CONTA_CONTABIL_TERCEIRO.CD_EMPRESA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_EMPRESA ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_PLANO_CONTAS AS CONTA_CONTABIL_TROCO ON CONTA_CONTABIL_TROCO.CD_CONTA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL_TROCO AND ")
        sql.AppendLine("                                                               CONTA_CONTABIL_TROCO.CD_EMPRESA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_EMPRESA ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_PLANO_CONTAS AS CONTA_CONTABIL_TROCO_SAIDA ON CONTA_CONTABIL_TROCO_SAIDA.CD_CONTA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL_TROCO_SAIDA AND ")
        sql.AppendLine("                                                                      CONTA_CONTABIL_TROCO_SAIDA.CD_EMPRESA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_EMPRESA ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_PLANO_CONTAS AS CONTA_CONTABIL_LANCAMENTO_DIARIO ON CONTA_CONTABIL_LANCAMENTO_DIARIO.CD_CONTA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL_LANCAMENTO_DIARIO AND ")
        sql.AppendLine("                                                                           CONTA_CONTABIL_LANCAMENTO_DIARIO.CD_EMPRESA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_EMPRESA ")
        sql.AppendLine("INNER JOIN TBL_CONTABIL_HISTORICO ON TBL_CONTABIL_HISTORICO.CD_HISTORICO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_HISTORICO AS HISTORICO_CONTABIL_TERCEIRO ON HISTORICO_CONTABIL_TERCEIRO.CD_HISTORICO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL_TITULO_TERCEIRO ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_HISTORICO AS HISTORICO_CONTABIL_RESGATE ON HISTORICO_CONTABIL_RESGATE.CD_HISTORICO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL_RESGATE")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_HISTORICO AS HISTORICO_CONTABIL_LANCAMENTO_DIARIO ON HISTORICO_CONTABIL_LANCAMENTO_DIARIO.CD_HISTORICO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL_LANCAMENTO_DIARIO ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_HISTORICO AS HISTORICO_CONTABIL_TROCO ON HISTORICO_CONTABIL_TROCO.CD_HISTORICO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL_TROCO ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_TABELA_CONTABIL ON TBL_CONTABIL_TABELA_CONTABIL.CD_TABELA_CONTABIL = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_TABELA_CONTABIL ")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_TABELA_CONTABIL AS TABELA_CONTABIL_TERCEIRO ON TABELA_CONTABIL_TERCEIRO.CD_TABELA_CONTABIL = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_TABELA_CONTABIL_TITULO_TERCEIRO ")
        sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA ON TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CARTEIRA_TITULO_TERCEIRO ")

        ' The code is parsed into a Long instead of being concatenated, so only a number reaches
        ' the WHERE clause. For example, "12" gives "WHERE CD_OPERACAO = 12", while non-numeric or
        ' empty text leaves TryParse's result at 0 and gives "WHERE CD_OPERACAO = 0".
        Dim codigoNumerico As Long
        Long.TryParse(codigoOperacao, codigoNumerico)
        sql.AppendLine(String.Format("WHERE CD_OPERACAO = {0} ", codigoNumerico))

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Sets or clears an error on each field, then treats a True result from Verifica_ErrorProvider
    ''' as outstanding errors on this form. In that case it warns the user, moves focus through
    ''' Seta_Foco_Erro and returns False; otherwise it returns True.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        ' DoEvents lets the status bar repaint before validation runs on the UI thread.
        Application.DoEvents()

        ' Code fields must pass IsNumeric, so "" or "A1" get the message. An empty message is
        ' passed when valid so that an error flagged on an earlier attempt is cleared.
        Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrente, If(IsNumeric(txtContaCorrente.Text), "", "Conta corrente obrigatória"), ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtMoeda, If(IsNumeric(txtMoeda.Text), "", "Moeda obrigatória"), ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabil, If(IsNumeric(txtHistoricoContabil.Text),
            "", "Histórico contábil obrigatório"), ErrorIconAlignment.MiddleLeft
        )
        ' These two fields only need to be non-empty; their content is not checked for being
        ' numeric.
        Provider_Erro(frm_Principal.ErrorProvider, txtFiliaisPermitidas, If(txtFiliaisPermitidas.Text <> "", "", "Campo obrigatório"), ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtLimiteTroco, If(txtLimiteTroco.Text <> "", "", "Campo obrigatório"), ErrorIconAlignment.MiddleLeft)
        ' The change history is required only when a change account is filled. For example, an
        ' empty account clears the error whatever the history holds, while account "3" with an
        ' empty history sets it. The daily entry pair on the next line follows the same rule.
        Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilTroco, If((txtContaContabilTroco.Text = "" OrElse IsNumeric(txtHistoricoContabilTroco.Text)), "", "Necessário informa campo"), ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilLancamentoDiario, If((txtContaContabilLancamentoDiario.Text = "" OrElse IsNumeric(txtHistoricoContabilLancamentoDiario.Text)), "", "Necessário informa campo"), ErrorIconAlignment.MiddleLeft)

        ' Selection index 0 requires both redemption fields. Any other selection clears their
        ' errors and blanks both texts, so no redemption data stays on the form for that mode.
        If cmbMovimentacoesPermitidas.SelectedIndex = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteResgate, If(IsNumeric(txtContaCorrenteResgate.Text), "", "Necessário informa campo"), ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilResgate, If(IsNumeric(txtHistoricoContabilResgate.Text), "", "Necessário informa campo"), ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilResgate, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteResgate, "", ErrorIconAlignment.MiddleLeft)
            txtHistoricoContabilResgate.Text = ""
            txtContaCorrenteResgate.Text = ""
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' When validarRegistro is False, all checks are skipped and the form goes straight to new
    ''' mode. When True, it refuses if Novo is disabled. If the form is mid-edit (Editar off, Salvar
    ''' on) with a description, it offers to save: No discards the data, while Yes validates and
    ''' saves, and returns False on either failure so the current data stays on screen.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As [Boolean]) As [Boolean]
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()
        If validarRegistro Then
            If Not btnNovo.Enabled Then
                Return False
            End If
            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled AndAlso txtDescricao.Text <> "" Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = _
                   vbYes Then
                    If ValidarDadosInformados() Then
                        If Not Gravar() Then Return False
                    Else
                        Return False
                    End If
                End If
            End If
        End If
        ' Mode 1 clears and enables the fields for insertion; codigoAtual is zeroed only after the
        ' mode switch succeeds.
        ControlarBotoes(1)
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    ''' <summary>
    ''' A numeric code means the record exists, so Localizar reloads it and discards the edits.
    ''' Otherwise the unsaved new record is reset by re-entering new mode.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(1)
        End If
    End Sub

    ''' <summary>
    ''' When a record is shown and Editar is disabled (editing), it asks to save, with No as the
    ''' default button. The search opens only if no save was attempted or Gravar returned True.
    ''' </summary>
    Private Sub Pesquisar()
        Dim resultado As Boolean = True
        If txtCodigo.Text <> "" Then
            If Not btnEditar.Enabled Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = _
                   vbYes Then
                    resultado = Gravar
                End If
            End If
        End If
        If resultado Then
            frm_Nome = Me.Name
            ' Zeroed before the search so that a cancelled search reaches Localizar with 0 instead
            ' of the previous pick.
            Codigo_Pesquisado = 0
            ChamarFormularioPesquisa(False, TipoMovimentacao.Nenhum, "")
            Localizar(Codigo_Pesquisado)
        End If
    End Sub

    ''' <summary>
    ''' Comando 1 is new, 2 is edit and 3 is browse. Cases 1 and 2 do nothing without their include
    ''' or alter permission. Case 3 applies regardless of permissions. Errors go to Trata_Erros with
    ''' the method name, and the status bar then keeps its waiting text.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As [Byte])
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With none of the include, delete or alter permissions, every editing button is
            ' disabled whatever Comando asks. The permission fields are used directly as Booleans,
            ' so _tbPermissoes must still be open here.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If _tbPermissoes.Fields("X_INCLUIR").Value Then
                            FuncoesPraticagem.DesabilitarControles(Me.Controls, True)
                            FuncoesPraticagem.InicializaCamposPorTag(Me.Controls)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            ' In new mode, Excluir needs both the include and the delete
                            ' permission.
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnNovo.Enabled = False
                            btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                            frm_Principal.ErrorProvider.Clear()
                            txtDescricao.Focus()

                            ' A new record defaults the company to Codigo_Empresa, fills its name
                            ' label, and then locks the field; all three modes leave txtEmpresa
                            ' disabled.
                            txtEmpresa.Text = Codigo_Empresa
                            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtEmpresa.Text, "TBL_EMPRESAS", lblEmpresa, txtEmpresa, "DS_EMPRESA", "CD_EMPRESA", "", True, False)
                            txtEmpresa.Enabled = False
                        End If
                    Case 2
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            FuncoesPraticagem.DesabilitarControles(Me.Controls, True)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            Call FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                            txtDescricao.Focus()

                            txtEmpresa.Enabled = False
                        End If
                    Case 3
                        ' Browse mode disables the fields and ties Editar and Novo to the alter
                        ' and include permissions.
                        FuncoesPraticagem.DesabilitarControles(Me.Controls, False)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        Call FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()

                        txtEmpresa.Enabled = False
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch excecao As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", excecao.Message, vbNewLine _
                                                                , System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the permission recordset only when its ADO state is open (1), then drops the
    ''' reference before releasing the form. ControlarBotoes must not run after this.
    ''' </summary>
    Private Sub LiberarRecursos()
        If _tbPermissoes.State = 1 Then
            _tbPermissoes.Close()
        End If
        _tbPermissoes = Nothing

        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' A semicolon means several codes. The text returned by VerificarCadastroMultiSelecaoAvancado
    ''' for TBL_FINANCEIRO_TIPO_SITUACAO_TITULO becomes the field's error, and the label shows a
    ''' multiple-selection marker because no single description applies. A single code has its
    ''' description looked up instead.
    ''' </summary>
    Private Sub ValidarCampoSituacao()
        If txtRestringirSituacaoTitulo.Text.Contains(";") Then
            Provider_Erro(frm_Principal.ErrorProvider, txtRestringirSituacaoTitulo, VerificarCadastroMultiSelecaoAvancado(txtRestringirSituacaoTitulo.Text, "TBL_FINANCEIRO_TIPO_SITUACAO_TITULO", "CD_TIPO"), ErrorIconAlignment.MiddleLeft)

            lblSituacaoTitulo.Text = "[SELEÇÃO MULTIPLA]"
        Else
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtRestringirSituacaoTitulo.Text, "TBL_FINANCEIRO_TIPO_SITUACAO_TITULO", lblSituacaoTitulo, txtRestringirSituacaoTitulo, "DS_DESCRICAO", "CD_TIPO", "", True, False)

        End If
    End Sub

    ''' <summary>
    ''' Same rule as ValidarCampoSituacao, checked against TBL_EMPRESAS_FILIAIS by CD_FILIAL;
    ''' ValidarDadosInformados only checks that this field is non-empty.
    ''' </summary>
    Private Sub ValidarFiliaisPermitidas()
        If txtFiliaisPermitidas.Text.Contains(";") Then
            Provider_Erro(frm_Principal.ErrorProvider, txtFiliaisPermitidas, VerificarCadastroMultiSelecaoAvancado(txtFiliaisPermitidas.Text, "TBL_EMPRESAS_FILIAIS", "CD_FILIAL"), ErrorIconAlignment.MiddleLeft)

            lblFiliaisPermitidas.Text = "[SELEÇÃO MULTIPLA]"
        Else
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtFiliaisPermitidas.Text, "TBL_EMPRESAS_FILIAIS", lblFiliaisPermitidas, txtFiliaisPermitidas, "DS_FILIAL", "CD_FILIAL", "", True, False)

        End If
    End Sub

    ''' <summary>
    ''' Maps the focused text box to its search button by replacing "txt" with "btn", for example
    ''' txtMoeda to btnMoeda, and clicks it. Find searches nested containers, and if nothing matches
    ''' nothing happens. The match must be a Button for the DirectCast to succeed.
    ''' </summary>
    Private Sub ChamarPesquisasSecundariosDigitacao()
        If TypeOf (ActiveControl) Is System.Windows.Forms.TextBox Then
            Dim controles = Me.Controls.Find(Me.ActiveControl.Name.Replace("txt", "btn"), True)
            If controles.Count > 0 Then
                DirectCast(controles.First(), Button).PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The flag is cleared before the search opens, so a search closed without a choice leaves both
    ''' controls untouched. Only a selection fills the code box and the description label from
    ''' TBL_CONTABIL_PLANO_CONTAS.
    ''' </summary>
    Private Sub PesquisarContaContabil(ByRef campoCodigo As System.Windows.Forms.TextBox, ByRef campoNome As System.Windows.Forms.Label)
        SelecionouRegistroPesquisa = False
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        If SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CONTABIL_PLANO_CONTAS", campoNome, campoCodigo, "DS_CONTA", "CD_CONTA", "", True, False)
        End If
    End Sub
    Private Sub PesquisarHistoricoContabil(ByRef campoCodigo As System.Windows.Forms.TextBox, ByRef campoNome As System.Windows.Forms.Label)
        ' The "Historico" suffix separates this caller from the others, which pass Me.Name alone.
        ' frm_PesqPadrao is opened with "frm_Contabil_Historicos".
        frm_Nome = Me.Name & "Historico"
        SelecionouRegistroPesquisa = False
        Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        If SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CONTABIL_HISTORICO", campoNome, campoCodigo, "DS_HISTORICO", "CD_HISTORICO", "", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as PesquisarContaContabil, filling the pair from TBL_CONTABIL_TABELA_CONTABIL.
    ''' </summary>
    Private Sub PesquisarTabelaContabil(ByRef campoCodigo As System.Windows.Forms.TextBox, ByRef campoNome As System.Windows.Forms.Label)
        SelecionouRegistroPesquisa = False
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqTabela_Contabil, "", False, False)
        If SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CONTABIL_TABELA_CONTABIL", campoNome, campoCodigo, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
        End If
    End Sub
    ''' <summary>
    ''' Same flow, filling the pair from TBL_FINANCEIRO_CONTA_CORRENTE.
    ''' </summary>
    Private Sub PesquisarContaCorrente(ByRef campoCodigo As System.Windows.Forms.TextBox, ByRef campoNome As System.Windows.Forms.Label)
        SelecionouRegistroPesquisa = False
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        If SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CONTA_CORRENTE", campoNome, campoCodigo, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Although named for GotFocus, this handles MouseClick on the search buttons. It sends Tab so
    ''' focus leaves the clicked button for the next control in tab order.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As MouseEventArgs) Handles btnContaCorrente.MouseClick, btnContaContabil.MouseClick, btnMoeda.MouseClick, btnTabelaContabil.MouseClick, btnHistoricoContabil.MouseClick, btnFiliaisPermitidas.MouseClick, btnRestringirSituacaoTitulo.MouseClick, btnContaContabilLancamentoDiario.MouseClick, btnHistoricoContabilLancamentoDiario.MouseClick, btnHistoricoContabilTroco.MouseClick, btnContaContabilTroco.MouseClick, btnHistoricoContabilResgate.MouseClick, btnContaCorrenteResgate.MouseClick, btnTabelaContabilTitulosTerceiros.MouseClick, btnHistoricoContabilTitulosTerceiros.MouseClick, btnContaContabilTituloTerceiros.MouseClick, btnCarteiraTituloTerceiros.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

End Class
