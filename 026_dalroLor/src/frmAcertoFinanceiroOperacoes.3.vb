' Windows Forms editor for acerto financeiro operations: it loads, saves and deletes a
' TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO row plus two child tables that hold
' semicolon-separated filial and título-situation lists. Keystroke handlers filter input, and each
' code field's Validating handler looks up its description into a label through
' BuscaNomePesquisaSecundaria. The movement-type combo decides which panel is visible and which
' field saves on Enter. Localizar and Gravar both set codigoAtual, which txtCodigo's Validating
' handler compares against so the record already shown is not looked up again. Buttons move
' between modes through ControlarBotoes with the e_Controle values.
Imports System.ComponentModel
Imports ADODB
Imports dalroLor.AcertoFinanceiro
Imports Mivorio.Empresarial.Design

Partial Public Class frmAcertoFinanceiroOperacoes
    Inherits System.Windows.Forms.Form

    ' ControlarBotoes commands: 2 edit, 3 record shown.
    Private Enum e_Controle As Byte
        ''' <summary>
        ''' Passed to ControlarBotoes by Alterar, and by Localizar when Novo reports success and the
        ''' record under codigoAtual is looked up again.
        ''' </summary>
        Editar = 2
        ''' <summary>
        ''' Passed after Localizar finds a record and after Gravar saves one.
        ''' </summary>
        Atualiza = 3
    End Enum

#Region "Click"

    ''' <summary>
    ''' Opens the current-account search and writes the chosen code and name into the resgate text
    ''' box and label.
    ''' </summary>
    Private Sub btnContaCorrenteResgate_Click(sender As Object, e As EventArgs) Handles btnContaCorrenteResgate.Click
        PesquisarContaCorrente(txtContaCorrenteResgate, lblContaCorrenteResgate)
    End Sub

    ''' <summary>
    ''' Wired to btnContaContabilSaidaTroco, so the chart-of-accounts search fills the saída troco
    ''' text box and label.
    ''' </summary>
    Private Sub btnContaContabilEntradaTroco_Click(sender As Object, e As EventArgs) Handles btnContaContabilSaidaTroco.Click
        PesquisarContaContabil(txtContaContabilSaidaTroco, lblContaContabilSaidaTroco)
    End Sub


#End Region

#Region "Evento Change"

    ''' <summary>
    ''' Index 0 shows only the cheque-resgate panel and index 3 only the third-party títulos panel;
    ''' indexes 1 and 2 hide both. The same indexes choose which field saves on Enter in the KeyDown
    ''' handlers below.
    ''' </summary>
    Private Sub cmbMovimentacoesPermitidas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMovimentacoesPermitidas.SelectedIndexChanged
        pnlResgateCheques.Visible = cmbMovimentacoesPermitidas.SelectedIndex = 0
        pnlTitulosTerceiros.Visible = cmbMovimentacoesPermitidas.SelectedIndex = 3
    End Sub

#End Region

#Region "Evento KeyPress"

    Private Sub CamosMultSelecao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFiliaisPermitidas.KeyPress, txtRestringirSituacaoTitulo.KeyPress

        ' The semicolon passes through untouched so several codes can be typed, e.g. "1;4;7". That
        ' is the same separator LocalizarCampoMultiSelecao uses when it fills these boxes.
        If (e.KeyChar <> ";") Then
            ' Any other key is replaced by the character whose code Funcoes.Numeros returns for
            ' it.
            e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        End If

    End Sub

#End Region

#Region "Evento KeyDown"

    Private Sub txtHistoricoContabilLancamentoDiario_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHistoricoContabilLancamentoDiario.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter saves from this field only for movement types 1 and 2. Types 0 and 3 get their
            ' Enter-to-save from the resgate and títulos de terceiros fields.
            If cmbMovimentacoesPermitidas.SelectedIndex = 1 OrElse cmbMovimentacoesPermitidas.SelectedIndex = 2 Then
                Gravar()
            End If
        End If

    End Sub

    Private Sub txtTabelaContabilTitulosTerceiros_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabilTitulosTerceiros.KeyDown
        If e.KeyCode = Keys.Enter AndAlso cmbMovimentacoesPermitidas.SelectedIndex = 3 Then
            Gravar()
        End If
    End Sub

    Private Sub txtHistoricoContabilResgate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHistoricoContabilResgate.KeyDown
        If e.KeyCode = Keys.Enter AndAlso cmbMovimentacoesPermitidas.SelectedIndex = 0 Then
            Gravar()
        End If
    End Sub

    Private Sub txtRaioAcao_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub

#End Region

#Region "Evento Validating"

    Private Sub txtItem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        ' Runs first, with TipoMovimentacao.Nenhum and False, before any record is loaded.
        Biblioteca.VerificarOperacaoInformada(txtCodigo, txtDescricao, TipoMovimentacao.Nenhum, False)

        ' Comparing with codigoAtual avoids reloading the record already on screen. With
        ' codigoAtual "5", leaving the field on "5" does nothing, while "7" calls Localizar("7").
        ' Non-numeric text never triggers a lookup.
        If IsNumeric(txtCodigo.Text) AndAlso Not txtCodigo.Text = codigoAtual Then
            Localizar(txtCodigo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Evento que apenas retornará dados numéricos
    ''' </summary>
    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress, 
                                                                                         txtContaCorrente.KeyPress, 
                                                                                         txtContaContabil.KeyPress, 
                                                                                         txtMoeda.KeyPress, 
                                                                                         txtTabelaContabil.KeyPress, 
                                                                                         txtHistoricoContabil.KeyPress, txtEmpresa.KeyPress, 
                                                                                         txtContaContabilLancamentoDiario.KeyPress, 
                                                                                         txtHistoricoContabilLancamentoDiario.KeyPress, 
                                                                                         txtHistoricoContabilTroco.KeyPress, 
                                                                                         txtContaContabilTroco.KeyPress, 
                                                                                         txtHistoricoContabilResgate.KeyPress, 
                                                                                         txtContaCorrenteResgate.KeyPress, 
                                                                                         txtTabelaContabilTitulosTerceiros.KeyPress, 
                                                                                         txtHistoricoContabilTitulosTerceiros.KeyPress, 
                                                                                         txtContaContabilTituloTerceiros.KeyPress, 
                                                                                         txtCarteiraTituloTerceiros.KeyPress, 
                                                                                         txtContaContabilSaidaTroco.KeyPress
        ' Every key in the listed code fields is swapped for what Funcoes.Numeros returns for its
        ' character code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLimiteTroco.KeyPress
        ' During this KeyPress the focused control is txtLimiteTroco, so NumerosD receives the
        ' limit's current text along with the key code.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub CamposNumericosFlutuantes_Validating(ByVal sender As Object, e As CancelEventArgs) Handles txtLimiteTroco.Validating
        ValidarCampoNumericoFlutuante(sender)
    End Sub

    Private Sub txtNome_Validating(sender As Object, e As CancelEventArgs) Handles txtDescricao.Validating

        ' Only a filled description triggers the call, which gives the error provider an empty
        ' message for txtDescricao. An empty description leaves whatever message it already had.
        If Not String.IsNullOrEmpty(txtDescricao.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtDescricao, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        ' Escape does not call Close. It builds a closing event with reason MdiFormClosing and
        ' Cancel already True, and passes it straight to Evento_FormClosing.
        If e.KeyCode = Keys.Escape Then
            Dim evento As Windows.Forms.FormClosingEventArgs
            evento = New Windows.Forms.FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Call Evento_FormClosing(Me, evento)
            Exit Sub
        End If
    End Sub

    Private Sub txtContaCorrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaCorrente.Validating
        ' Each lookup below follows this pattern: typed code, table, label to fill, source box,
        ' description column, code column, extra filter (empty here), then True and False.
        BuscaNomePesquisaSecundaria(txtContaCorrente.Text, "TBL_FINANCEIRO_CONTA_CORRENTE", lblContaCorrente, txtContaCorrente, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True, False)
    End Sub

    Private Sub txtMoeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMoeda.Validating
        BuscaNomePesquisaSecundaria(txtMoeda.Text, "TBL_FINANCEIRO_MOEDAS", lblMoeda, txtMoeda, "DS_MOEDA", "CD_MOEDA", "", True, False)
    End Sub

    Private Sub txtContaContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaContabil.Validating
        BuscaNomePesquisaSecundaria(txtContaContabil.Text, "TBL_CONTABIL_PLANO_CONTAS", lblContaContabil, txtContaContabil, "DS_CONTA", "CD_CONTA", "", True, False)
    End Sub

    Private Sub txtHistoricoContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHistoricoContabil.Validating
        BuscaNomePesquisaSecundaria(txtHistoricoContabil.Text, "TBL_CONTABIL_HISTORICO", lblHistoricoContabil, txtHistoricoContabil, "DS_HISTORICO", "CD_HISTORICO", "", True, False)
    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
    End Sub

    Private Sub txtCarteiraTituloTerceiros_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCarteiraTituloTerceiros.Validating
        BuscaNomePesquisaSecundaria(txtCarteiraTituloTerceiros.Text, "TBL_FINANCEIRO_CARTEIRA", lblCarteiraTituloTerceiros, txtCarteiraTituloTerceiros, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
    End Sub

    Private Sub txtContaContabilTituloTerceiros_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaContabilTituloTerceiros.Validating
        BuscaNomePesquisaSecundaria(txtContaContabilTituloTerceiros.Text, "TBL_CONTABIL_PLANO_CONTAS", lblContaContabilTituloTerceiros, txtContaContabilTituloTerceiros, "DS_CONTA", "CD_CONTA", "", True, False)
    End Sub

    Private Sub txtHistoricoContabilTitulosTerceiros_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHistoricoContabilTitulosTerceiros.Validating
        BuscaNomePesquisaSecundaria(txtHistoricoContabilTitulosTerceiros.Text, "TBL_CONTABIL_HISTORICO", lblHistoricoContabilTitulosTerceiros, txtHistoricoContabilTitulosTerceiros, "DS_HISTORICO", "CD_HISTORICO", "", True, False)
    End Sub

    Private Sub txtTabelaContabilTitulosTerceiros_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabilTitulosTerceiros.Validating
        BuscaNomePesquisaSecundaria(txtTabelaContabilTitulosTerceiros.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabilTitulosTerceiros, txtTabelaContabilTitulosTerceiros, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
    End Sub

    Private Sub txtFiliaisPermitidas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFiliaisPermitidas.Validating
        ' Also run by Localizar after the list is loaded from its child table.
        ValidarFiliaisPermitidas()
    End Sub

    Private Sub txtRestringirSituacaoTitulo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRestringirSituacaoTitulo.Validating
        ' Also run by Localizar after the situation list is loaded.
        ValidarCampoSituacao()
    End Sub

    Private Sub CamposNumericoMultiplos_KeyPress(sender As Object, e As KeyPressEventArgs)
        If (e.KeyChar <> ";") Then
            e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txtContaContabilTroco_Validating(sender As Object, e As CancelEventArgs) Handles txtContaContabilTroco.Validating
        ' Unlike the plain account lookups, this one adds a filter restricting accounts to X_TIPO
        ' = 0 and the current company. With Codigo_Empresa = 3 the filter is "X_TIPO = 0 AND
        ' CD_EMPRESA = 3".
        BuscaNomePesquisaSecundaria(txtContaContabilTroco.Text, 
                                    "TBL_CONTABIL_PLANO_CONTAS", 
                                    lblContaContabilTroco, 
                                    txtContaContabilTroco, 
                                    "DS_CONTA", 
                                    "CD_CONTA", 
                                    String.Format("X_TIPO = 0 AND CD_EMPRESA = {0}", Codigo_Empresa), 
                                    True, 
                                    False) 
    End Sub

    Private Sub txtContaContabilLancamentoDiario_Validating(sender As Object, e As CancelEventArgs) Handles txtContaContabilLancamentoDiario.Validating
        ' Uses the same company and X_TIPO = 0 restriction as the troco account lookup.
        BuscaNomePesquisaSecundaria(txtContaContabilLancamentoDiario.Text, 
                                    "TBL_CONTABIL_PLANO_CONTAS", 
                                    lblContaContabilLancamentoDiario, 
                                    txtContaContabilLancamentoDiario, 
                                    "DS_CONTA", 
                                    "CD_CONTA", 
                                    String.Format("X_TIPO = 0 AND CD_EMPRESA = {0}", Codigo_Empresa), 
                                    True, 
                                    False) 
    End Sub

    Private Sub txtHistoricoContabilTroco_Validating(sender As Object, e As CancelEventArgs) Handles txtHistoricoContabilTroco.Validating
        BuscaNomePesquisaSecundaria(txtHistoricoContabilTroco.Text, "TBL_CONTABIL_HISTORICO", lblHistoricoContabilTroco, txtHistoricoContabilTroco, "DS_HISTORICO", "CD_HISTORICO", "", True, False)
    End Sub

    Private Sub txtHistoricoContabilLancamentoDiario_Validating(sender As Object, e As CancelEventArgs) Handles txtHistoricoContabilLancamentoDiario.Validating
        BuscaNomePesquisaSecundaria(txtHistoricoContabilLancamentoDiario.Text,
                                    "TBL_CONTABIL_HISTORICO",
                                    lblHistoricoContabilLancamentoDiario,
                                    txtHistoricoContabilLancamentoDiario,
                                    "DS_HISTORICO",
                                    "CD_HISTORICO",
                                    "",
                                    True,
                                    False)
    End Sub

    Private Sub txtHistoricoContabilResgate_Validating(sender As Object, e As CancelEventArgs) Handles txtHistoricoContabilResgate.Validating
        BuscaNomePesquisaSecundaria(txtHistoricoContabilResgate.Text, "TBL_CONTABIL_HISTORICO", lblHistoricoContabilResgate, txtHistoricoContabilResgate, "DS_HISTORICO", "CD_HISTORICO", "", True, False)
    End Sub

    Private Sub txtContaCorrenteResgate_Validating(sender As Object, e As CancelEventArgs) Handles txtContaCorrenteResgate.Validating
        BuscaNomePesquisaSecundaria(txtContaCorrenteResgate.Text, "TBL_FINANCEIRO_CONTA_CORRENTE", lblContaCorrenteResgate, txtContaCorrenteResgate, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True, False)
    End Sub

    Private Sub txtContaContabilSaidaTroco_Validating(sender As Object, e As CancelEventArgs) Handles txtContaContabilSaidaTroco.Validating
        ' The saída troco account is restricted the same way as the troco and daily-entry
        ' accounts.
        BuscaNomePesquisaSecundaria(txtContaContabilSaidaTroco.Text,
                                    "TBL_CONTABIL_PLANO_CONTAS",
                                    lblContaContabilSaidaTroco,
                                    txtContaContabilSaidaTroco,
                                    "DS_CONTA",
                                    "CD_CONTA",
                                    String.Format("X_TIPO = 0 AND CD_EMPRESA = {0}", Codigo_Empresa),
                                    True,
                                    False)
    End Sub
#End Region

#Region "Evento KeyPress"

    Private Sub txtDescricao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescricao.KeyPress
        ' Description keys go through Funcoes.Letras with False, and the returned value becomes
        ' the typed character.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

#End Region

#Region "Procedimentos de Controle"

    ''' <summary>
    ''' Images come from the main form's shared ImageList by position: 0 novo, 1 editar, 2 excluir,
    ''' 3 pesquisar, 5 salvar, 6 cancelar, 7 ajuda, 8 informação, 9 sair. The toolbar itself also
    ''' points at that list.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        With frm_Principal
            btnAjuda.Image = .img_Menus.Images(7)
            btnCancelar.Image = .img_Menus.Images(6)
            btnEditar.Image = .img_Menus.Images(1)
            btnExcluir.Image = .img_Menus.Images(2)
            btnInformacao.Image = .img_Menus.Images(8)
            bar_Menu.ImageList = .img_Menus
            btnNovo.Image = .img_Menus.Images(0)
            btnPesquisar.Image = .img_Menus.Images(3)
            btn_Sair.Image = .img_Menus.Images(9)
            btnSalvar.Image = .img_Menus.Images(5)
        End With
    End Sub

    Private Sub Localizar(codigoOperacao As String)
        ' LocalizarDadosPorTag fills the tagged controls from the SQL built by
        ' RetornarSqlPesquisaOperacao, and its Boolean result picks the branch.
        If LocalizarDadosPorTag(Controls, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO", RetornarSqlPesquisaOperacao(codigoOperacao)) Then

            ControlarBotoes(e_Controle.Atualiza)
            ' Shows the row's registration details in stb_Usuarios, filtered by CD_OPERACAO.
            LocalizarDadosSobreCadastro("TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO", stb_Usuarios,
                                        String.Format(" CD_OPERACAO = {0}",
                                                       codigoOperacao))

            ' The two lists live in child tables, not in the main row, so they are read separately
            ' here.
            LocalizarCampoMultiSelecao(codigoOperacao, txtFiliaisPermitidas, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_FILIAIS_PERMITIDAS", "CD_FILIAL")
            LocalizarCampoMultiSelecao(codigoOperacao, txtRestringirSituacaoTitulo, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS", "CD_SITUACAO_TITULO")

            ' Runs the same checks as the two fields' Validating handlers, now over the text just
            ' loaded.
            ValidarCampoSituacao()
            ValidarFiliaisPermitidas()

            ' Set last, once every field is filled, so a later Validating on txtCodigo with this
            ' code skips the lookup.
            codigoAtual = txtCodigo.Text

        Else
            ' On a miss the code box is refocused if enabled, cleared, and the form is reset
            ' through Novo(True).
            If txtCodigo.Enabled Then
                txtCodigo.Focus()
            End If
            txtCodigo.Text = ""
            If Novo(True) Then
                ' When Novo succeeds and leaves a non-empty code that differs from codigoAtual,
                ' the record under codigoAtual is looked up again and the buttons go to edit mode.
                If Not txtCodigo.Text = "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Localizar(codigoAtual)
                    ControlarBotoes(e_Controle.Editar)
                End If
            End If
        End If
    End Sub

    Private Sub LocalizarCampoMultiSelecao(codigoOperacao As Integer, ByRef campoDestino As Control, tabela As String, campoBuscar As String)
        ' Reads one column of every child row for this operation. The code is interpolated
        ' straight into the SQL text.
        Dim strSql = $"Select {campoBuscar} From {tabela} Where CD_OPERACAO = {codigoOperacao}"

        ' The rows are joined with ";" as separator, e.g. filiais 1, 4 and 7 become "1;4;7". That
        ' is the form the multi-select KeyPress handler lets the user type.
        campoDestino.Text = Funcoes.RetornarListaPesquisaConcatenada(strSql, ";")
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        ' Shortcuts act only without Shift. Each Variaveis constant maps to the same routine its
        ' toolbar button uses, and F5 opens the secondary search for typing.
        If Shift = False Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar
                    Cancelar()
                Case Variaveis.Cd_Editar
                    Alterar()
                Case Variaveis.Cd_Excluir
                    Excluir()
                Case Variaveis.Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO", "")
                Case Variaveis.Cd_Novo
                    Novo(True)
                Case Variaveis.Cd_Pesquisar
                    Pesquisar()
                Case Variaveis.Cd_Sair
                    Close()
                Case Variaveis.Cd_Salvar
                    Gravar()
                Case Keys.F5
                    ChamarPesquisasSecundariosDigitacao()
            End Select
        End If
    End Sub

    Private Function Gravar() As Boolean
        ' AndAlso short-circuits, so a disabled Salvar button stops Enter-key saves before
        ' validation runs. The main row is written, keyed by CD_OPERACAO and the typed code, only
        ' after ValidarDadosInformados passes.
        If btnSalvar.Enabled AndAlso ValidarDadosInformados() AndAlso
           GravarDadosPorTag(Controls, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO", "CD_OPERACAO", txtCodigo.Text) Then

            ' The child lists are written only after the main row saves. If any step above fails,
            ' they are left as they were and the function returns False.
            GravarCampoMultiSelecao("CD_OPERACAO", txtCodigo.Text, txtFiliaisPermitidas.Text, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_FILIAIS_PERMITIDAS", "CD_FILIAL")
            GravarCampoMultiSelecao("CD_OPERACAO", txtCodigo.Text, txtRestringirSituacaoTitulo.Text, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS", "CD_SITUACAO_TITULO")

            ' Records the saved code so the code field's Validating does not reload it, then puts
            ' the buttons in the record-shown state.
            codigoAtual = txtCodigo.Text
            ControlarBotoes(e_Controle.Atualiza)
            Gravar = True
        Else
            Gravar = False
        End If
    End Function

    Private Sub Alterar()
        ' Has no effect unless the Editar button is enabled; otherwise focus moves to the
        ' description for editing.
        If btnEditar.Enabled Then
            ControlarBotoes(e_Controle.Editar)
            txtDescricao.Focus()
        End If
    End Sub

    Private Sub Excluir()

        ' Deletion needs the Excluir button enabled and a numeric code. Otherwise the else branch
        ' treats the action as cancelling the entry in progress.
        If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then

            Application.DoEvents()
            ' The confirmation defaults to No. Answering No leaves without touching data or
            ' resetting the form.
            If MsgBox($"Confirma Exclusão da Operação de código {txtCodigo.Text}?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            ' **************************************************
            ' Tratamento de Erro durante a Exclusão das Tabelas
            ' **************************************************
            Loading_Inicia(False)

            Try
                ' Child rows keyed by CD_OPERACAO are removed before the parent operation row.
                Deleta_RegTabela("TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS", "CD_OPERACAO", txtCodigo.Text)
                Deleta_RegTabela("TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_FILIAIS_PERMITIDAS", "CD_OPERACAO", txtCodigo.Text)
                Deleta_RegTabela("TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO", "CD_OPERACAO", txtCodigo.Text)
            Catch Erro As Exception
                ' Any exception from the three deletes is reported with the current method's name.
                ' The form is still reset by Novo(False) afterwards.
                Trata_Erros($"{Erro.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
            End Try
        Else
            ' Declining to cancel returns before the reset, keeping what was typed.
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
        End If

        ' Reached after a confirmed delete, even one that failed, or after a confirmed cancel.
        Novo(False)

    End Sub

#End Region

End Class
