' A configuration form that locks or unlocks its fields according to the user's permission
' recordset and fills code fields from modal lookup dialogs. ControlarBotoes switches the screen
' between new-record, edit and cancelled states, using the X_INCLUIR, X_ALTERAR and X_EXCLUIR
' flags in _tbPermissoes. Each lookup button goes through a Pesquisar* helper. The helper clears
' Variaveis.SelecionouRegistroPesquisa, opens a search dialog, and only if that flag comes back
' True uses Variaveis.Codigo_Pesquisado to fill a code text box and its description label. Because
' these globals are shared, the clear, open, check order must be kept in every helper.
Imports Mivorio.Empresarial.Negocios
Imports ADODB

Partial Public Class FrmEmpresaIntegracaoConfiguracao
    Inherits System.Windows.Forms.Form

#Region "Metodos Auxiliares"

    ''' <summary>
    ''' Every image comes by fixed index from the main form's shared img_Menus list, and the menu
    ''' bar is given the whole list. If that list holds fewer than ten images, the Item lookup
    ''' throws.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        Me.btnAjuda.Image = My.Forms.frm_Principal.img_Menus.Images.Item(7)
        Me.btnCancelar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(6)
        Me.btnEditar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(1)
        Me.btnInformacao.Image = My.Forms.frm_Principal.img_Menus.Images.Item(8)
        Me.bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
        Me.btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images.Item(9)
        Me.btnSalvar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(5)

    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 2 prepares an edit and 3 cancels either one. Any other
    ''' value leaves the buttons as they are but still runs the common steps after the Select. The
    ''' Empresa and Filial boxes are disabled on every path that reaches the end without an
    ''' exception.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint with the waiting message before the slower control
            ' updates run.
            Application.DoEvents()

            ' Reads each flag of the current _tbPermissoes row as a Boolean, so the recordset must
            ' be open and on a row. A user with none of the three rights gets a read-only screen,
            ' whatever Comando was asked for.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso
                Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso
                Not _tbPermissoes.Fields("X_ALTERAR").Value Then

                Call Procedures.Habilita_Campo(2, Me)
                Me.btnSalvar.Enabled = False
                Me.btnEditar.Enabled = False

            Else

                Select Case Comando

                    Case 1 'Primeira parte da inclusão do registro

                        ' Exit Select skips only the new-record setup. The status text and the
                        ' Empresa and Filial locks below still run.
                        If Not _tbPermissoes.Fields("X_INCLUIR").Value Then Exit Select

                        ' The True passed here pairs with the False passed when cancelling in case
                        ' 3.
                        FuncoesPraticagem.DesabilitarControles(Controls, True)
                        FuncoesPraticagem.InicializaCamposPorTag(Controls)

                        Me.btnCancelar.Enabled = True
                        Me.btnEditar.Enabled = False
                        ' Always True at this point, because the check above has already left the
                        ' Select when X_INCLUIR is false.
                        Me.btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        '== Alterar os valores dos campos padrão dos comboBox pelo a ser utilizado comumente na empresa.
                        txtGeraisPeriodoCicloIntegracao.Text = String.Empty
                        ' Setting SelectedIndex to 0 on an empty combo throws
                        ' ArgumentOutOfRangeException, which ends in the Catch below, so both
                        ' combos need their items loaded before a new record starts.
                        cmbGeraisIntegracaoAutomatizada.SelectedIndex = 0
                        cmbImportarDuplicatasFiscais.SelectedIndex = 0
                        ' Company and branch come from the logged-in session globals. The user
                        ' cannot change them because these boxes are disabled at the end of this
                        ' method.
                        Me.txtGeraisEmpresa.Text = Variaveis.Codigo_Empresa
                        Me.txtGeraisFilial.Text = Variaveis.Codigo_Filial
                        ' The handlers are called directly, with Nothing as EventArgs, because
                        ' setting SelectedIndex to the value it already has raises no
                        ' SelectedIndexChanged. Without these calls the controls that depend on
                        ' the combos would not be refreshed, and the handlers must accept a null
                        ' e.
                        cmbGeraisIntegracaoAutomatizada_SelectedIndexChanged(cmbGeraisIntegracaoAutomatizada, Nothing)
                        cmbImportarDuplicatasFiscais_SelectedIndexChanged(cmbImportarDuplicatasFiscais, Nothing)
                        '== Definir foco no primeiro campo da tela.
                        Me.txtGeraisConexaoIntegracao.Focus()

                    ' Unlike case 1, the loaded values are kept. Only the buttons and the
                    ' combo-dependent controls are reapplied.
                    Case 2 'Primeira parte da alteração do registro

                        If Not _tbPermissoes.Fields("X_ALTERAR").Value Then Exit Select

                        FuncoesPraticagem.DesabilitarControles(Controls, True)
                        Me.btnCancelar.Enabled = True
                        Me.btnEditar.Enabled = False
                        Me.btnSalvar.Enabled = True
                        FuncoesPraticagem.SetarFocoBarMenu(Me, Me.bar_Menu)

                        ' Same reason as in case 1: the combo indexes may be unchanged, so their
                        ' handlers are run by hand to reapply the dependent control state.
                        cmbGeraisIntegracaoAutomatizada_SelectedIndexChanged(cmbGeraisIntegracaoAutomatizada, Nothing)
                        cmbImportarDuplicatasFiscais_SelectedIndexChanged(cmbImportarDuplicatasFiscais, Nothing)
                        '== Definir foco no primeiro campo da tela.
                        Me.txtGeraisConexaoIntegracao.Focus()

                    ' No permission is checked here, so cancelling always works. Edit comes back
                    ' enabled only for users with X_ALTERAR.
                    Case 3 'Cancelar inclusão ou alteração do registro

                        FuncoesPraticagem.DesabilitarControles(Controls, False)
                        Me.btnCancelar.Enabled = False
                        Me.btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        Me.btnSalvar.Enabled = False
                        FuncoesPraticagem.SetarFocoBarMenu(Me, Me.bar_Menu)
                        My.Forms.frm_Principal.ErrorProvider.Clear()

                End Select

            End If

            Me.txtGeraisEmpresa.Enabled = False
            Me.txtGeraisFilial.Enabled = False

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' GetCurrentMethod here yields "ControlarBotoes", so the error report names this
            ' method along with the form name.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The flag is cleared first so that a True left over from an earlier search in any form is not
    ''' read as a new selection. If the dialog closes without a choice, the code box and label are
    ''' not touched.
    ''' </summary>
    Private Sub PesquisarConexao(ByRef campoCodigo As TextBox, ByRef campoNome As Label)
        Variaveis.SelecionouRegistroPesquisa = False
        ChamarFormularioPesquisaConexao(False)
        If Variaveis.SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", campoNome, campoCodigo, "DS_CONEXAO", "CD_CONEXAO", "", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Uses the shared entity search form through Centra_Pesquisa rather than a ParametrosPesquisa
    ''' dialog, so frm_Nome must be set here. The name lookup only accepts entities with
    ''' X_FORNECEDOR = 1.
    ''' </summary>
    Private Sub PesquisarEntidade(ByRef campoCodigo As TextBox, ByRef campoNome As Label)
        Variaveis.SelecionouRegistroPesquisa = False
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_ENTIDADES", campoNome, campoCodigo, "DS_ENTIDADE", "CD_ENTIDADE", "X_FORNECEDOR = 1", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Same clear, open, check sequence as PesquisarConexao, resolving the code against
    ''' TBL_FINANCEIRO_FORMAS_PAGAMENTO.
    ''' </summary>
    Private Sub PesquisarFormaPagamento(ByRef campoCodigo As TextBox, ByRef campoNome As Label)
        Variaveis.SelecionouRegistroPesquisa = False
        ChamarFormularioPesquisaFormaPagamento(False)
        If Variaveis.SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", campoNome, campoCodigo, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Builds the query and grid layout for the generic search dialog, then shows the dialog
    ''' modally. Callers learn the result from Variaveis.SelecionouRegistroPesquisa and
    ''' Variaveis.Codigo_Pesquisado, not from a return value. Codigo_Pesquisado is reset to 0 before
    ''' the dialog opens, so an old code cannot carry over.
    ''' </summary>
    Public Function ChamarFormularioPesquisaConexao(Optional filtrarInativos As Boolean = False)

        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim sqlPesquisa As New Text.StringBuilder

        sqlPesquisa.AppendLine("SELECT CD_CONEXAO")
        sqlPesquisa.AppendLine(vbTab & " , DS_CONEXAO")
        sqlPesquisa.AppendLine("FROM TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO")

        Dim parametrosPesquisa As New ParametrosPesquisa
        parametrosPesquisa.tituloFormulario = "Pesquisa Conexão Tributário"
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CONEXAO", False, 80, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Conexão", "DS_CONEXAO", True, 200, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO"
        parametrosPesquisa.sqlPesquisa = sqlPesquisa.ToString()

        ' ShowDialog blocks until the user closes the dialog. A form shown modally is not disposed
        ' on close, so the explicit Dispose afterwards releases it.
        Dim frmPesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)

        sqlPesquisa = Nothing
        frmPesquisaPadraoPraticagem.ShowDialog()
        frmPesquisaPadraoPraticagem.Dispose()

    End Function

    ''' <summary>
    ''' Same dialog pattern as ChamarFormularioPesquisaConexao, built over
    ''' TBL_FINANCEIRO_FORMAS_PAGAMENTO with code and description columns.
    ''' </summary>
    Public Function ChamarFormularioPesquisaFormaPagamento(Optional filtrarInativos As Boolean = False)

        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim sqlPesquisa As New Text.StringBuilder

        sqlPesquisa.AppendLine("SELECT CD_FORMA_PAGAMENTO")
        sqlPesquisa.AppendLine(vbTab & " , DS_FORMA_PAGAMENTO")
        sqlPesquisa.AppendLine("FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO")

        Dim parametrosPesquisa As New ParametrosPesquisa
        parametrosPesquisa.tituloFormulario = "Pesquisa Formas de Pagamento"
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_FORMA_PAGAMENTO", False, 80, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Forma de Pagamento", "DS_FORMA_PAGAMENTO", True, 200, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_FINANCEIRO_FORMAS_PAGAMENTO"
        parametrosPesquisa.sqlPesquisa = sqlPesquisa.ToString()

        Dim frmPesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)

        sqlPesquisa = Nothing
        frmPesquisaPadraoPraticagem.ShowDialog()
        frmPesquisaPadraoPraticagem.Dispose()

    End Function

    ''' <summary>
    ''' Same dialog pattern, over TBL_FINANCEIRO_CARTEIRA. The grid columns are tied to field names,
    ''' not to their position in the SELECT.
    ''' </summary>
    Public Function ChamarFormularioPesquisaCarteira(Optional filtrarInativos As Boolean = False)

        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim sqlPesquisa As New Text.StringBuilder

        sqlPesquisa.AppendLine("SELECT DS_CARTEIRA")
        sqlPesquisa.AppendLine(vbTab & " , CD_CARTEIRA")
        sqlPesquisa.AppendLine("FROM TBL_FINANCEIRO_CARTEIRA")

        Dim parametrosPesquisa As New ParametrosPesquisa
        parametrosPesquisa.tituloFormulario = "Pesquisa Carteira"
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CARTEIRA", False, 80, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Carteira", "DS_CARTEIRA", True, 200, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_FINANCEIRO_CARTEIRA"
        parametrosPesquisa.sqlPesquisa = sqlPesquisa.ToString()

        Dim frmPesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)

        sqlPesquisa = Nothing
        frmPesquisaPadraoPraticagem.ShowDialog()
        frmPesquisaPadraoPraticagem.Dispose()

    End Function

    ''' <summary>
    ''' Sets the code box and label from the carteira picked in the dialog, matching on CD_CARTEIRA
    ''' and displaying DS_CARTEIRA.
    ''' </summary>
    Private Sub PesquisarCarteira(ByRef campoCodigo As TextBox, ByRef campoNome As Label)
        Variaveis.SelecionouRegistroPesquisa = False
        ChamarFormularioPesquisaCarteira(False)
        If Variaveis.SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", campoNome, campoCodigo, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Follows the PesquisarEntidade pattern with the shared current-account search form, resolving
    ''' the name from TBL_FINANCEIRO_CONTA_CORRENTE with no extra filter.
    ''' </summary>
    Private Sub PesquisarContaPagar(ByRef campoCodigo As TextBox, ByRef campoNome As Label)
        Variaveis.SelecionouRegistroPesquisa = False
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_CONTA_CORRENTE", campoNome, campoCodigo, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True, False)
        End If
    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Shared by the lookup buttons in every section. After a mouse click, a queued TAB keystroke
    ''' moves focus to the next control in tab order, so the button does not keep the focus.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As Windows.Forms.MouseEventArgs) _
        Handles btnFederaisCarteiraPadrao.MouseClick, btnFederaisFormaPagamentoPadrao.MouseClick,
                btnFederaisEntidadePadrao.MouseClick, btnContaReceberCarteiraPadrao.MouseClick,
                btnContaReceberFormaPagamentoPadrao.MouseClick, btnContaPagarCarteiraPadrao.MouseClick,
                btnContaPagarFormaPagamentoPadrao.MouseClick, btnFolhaPagamentoCarteiraPadrao.MouseClick,
                btnFolhaPagamentoFormaPagamentoPadrao.MouseClick, btnFolhaPagamentoEntidadePadrao.MouseClick,
                btnFgtsCarteiraPadrao.MouseClick, btnFgtsFormaPagamentoPadrao.MouseClick,
                btnFgtsEntidadePadrao.MouseClick, btnGpsCarteiraPadrao.MouseClick,
                btnGpsFormaPagamentoPadrao.MouseClick, btnGpsEntidadePadrao.MouseClick,
                btnSindicaisCarteiraPadrao.MouseClick, btnSindicaisFormaPagamentoPadrao.MouseClick,
                btnSinciaisEntidadePadrao.MouseClick, btnMunicipaisCarteiraPadrao.MouseClick,
                btnMunicipaisFormaPagamentoPadrao.MouseClick, btnMunicipaisEntidadePadrao.MouseClick,
                btnEstaduaisCarteiraPadrao.MouseClick, btnEstaduaisFormaPagamentoPadrao.MouseClick,
                btnGeraisConexaoIntegracao.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

#End Region

#Region "Controle da Barra de Menu"

    Private Sub btnNovo_Click(sender As System.Object, e As System.EventArgs)
        Call Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As System.Object, e As System.EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As System.Object, e As System.EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        ' Shows information about the TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO table with an empty
        ' extra argument.
        Call Procedures.Informacao_Tabelas(Me, "TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO", "")
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

#End Region

#Region "Geral"

    ''' <summary>
    ''' Despite its name, this handler is attached to the connection button and runs the connection
    ''' lookup, filling the general integration connection field.
    ''' </summary>
    Private Sub btnGeraisEntidadePadrao_Click(sender As System.Object, e As EventArgs) Handles btnGeraisConexaoIntegracao.Click
        Me.PesquisarConexao(txtGeraisConexaoIntegracao, lblGeraisConexaoIntegracao)
    End Sub

#End Region

#Region "Federais"

    ''' <summary>
    ''' Each tax section below repeats the same trio of lookups (entity, payment method, carteira),
    ''' each writing to that section's own text box and label pair.
    ''' </summary>
    Private Sub btnFederaisEntidadePadrao_Click(sender As System.Object, e As EventArgs) Handles btnFederaisEntidadePadrao.Click
        Me.PesquisarEntidade(txtFederaisEntidadePadrao, lblFederaisEntidadePadrao)
    End Sub

    Private Sub btnFederaisFormaPagamentoPadrao_Click(sender As System.Object, e As EventArgs) Handles btnFederaisFormaPagamentoPadrao.Click
        Me.PesquisarFormaPagamento(txtFederaisFormaPagamentoPadrao, lblFederaisFormaPagamentoPadrao)
    End Sub

    Private Sub btnFederaisCarteiraPadrao_Click(sender As System.Object, e As EventArgs) Handles btnFederaisCarteiraPadrao.Click
        Me.PesquisarCarteira(txtFederaisCarteiraPadrao, lblFederaisCarteiraPadrao)
    End Sub

#End Region

#Region "Estaduais"

    ''' <summary>
    ''' The handled control name is spelled btnEstatuaisEntidadePadrao, while the controls it fills
    ''' are spelled Estaduais.
    ''' </summary>
    Private Sub btnEstatuaisEntidadePadrao_Click(sender As System.Object, e As EventArgs) Handles btnEstatuaisEntidadePadrao.Click
        Me.PesquisarEntidade(Me.txtEstaduaisEntidadePadrao, Me.lblEstaduaisEntidadePadrao)
    End Sub

    Private Sub btnEstaduaisFormaPagamentoPadrao_Click(sender As System.Object, e As EventArgs) Handles btnEstaduaisFormaPagamentoPadrao.Click
        Me.PesquisarFormaPagamento(Me.txtEstaduaisFormaPagamentoPadrao, Me.lblEstaduaisFormaPagamentoPadrao)
    End Sub

    Private Sub btnEstaduaisCarteiraPadrao_Click(sender As System.Object, e As EventArgs) Handles btnEstaduaisCarteiraPadrao.Click
        Me.PesquisarCarteira(Me.txtEstaduaisCarteiraPadrao, Me.lblEstaduaisCarteiraPadrao)
    End Sub

#End Region

#Region "Municipais"

    Private Sub btnMunicipaisEntidadePadrao_Click(sender As System.Object, e As EventArgs) Handles btnMunicipaisEntidadePadrao.Click
        Me.PesquisarEntidade(Me.txtMunicipaisEntidadePadrao, Me.lblMunicipaisEntidadePadrao)
    End Sub

    Private Sub btnMunicipaisFormaPagamentoPadrao_Click(sender As System.Object, e As EventArgs) Handles btnMunicipaisFormaPagamentoPadrao.Click
        Me.PesquisarFormaPagamento(Me.txtMunicipaisFormaPagamentoPadrao, Me.lblMunicipaisFormaPagamentoPadrao)
    End Sub

    Private Sub btnMunicipaisCarteiraPadrao_Click(sender As System.Object, e As EventArgs) Handles btnMunicipaisCarteiraPadrao.Click
        Me.PesquisarCarteira(Me.txtMunicipaisCarteiraPadrao, Me.lblMunicipaisCarteiraPadrao)
    End Sub

#End Region

#Region "Sindicais"

    ''' <summary>
    ''' The Sinciais spelling is used by the button, text box and label alike, so a rename has to
    ''' change all three together.
    ''' </summary>
    Private Sub btnSinciaisEntidadePadrao_Click(sender As System.Object, e As EventArgs) Handles btnSinciaisEntidadePadrao.Click
        Me.PesquisarEntidade(Me.txtSinciaisEntidadePadrao, Me.lblSinciaisEntidadePadrao)
    End Sub

    Private Sub btnSindicaisFormaPagamentoPadrao_Click(sender As System.Object, e As EventArgs) Handles btnSindicaisFormaPagamentoPadrao.Click
        Me.PesquisarFormaPagamento(Me.txtSindicaisFormaPagamentoPadrao, Me.lblSindicaisFormaPagamentoPadrao)
    End Sub

    Private Sub btnSindicaisCarteiraPadrao_Click(sender As System.Object, e As EventArgs) Handles btnSindicaisCarteiraPadrao.Click
        Me.PesquisarCarteira(Me.txtSindicaisCarteiraPadrao, Me.lblSindicaisCarteiraPadrao)
    End Sub

#End Region

#Region "GPS"

    ''' <summary>
    ''' The GPS section follows the same pattern: entity, payment method and carteira lookups into
    ''' the Gps fields.
    ''' </summary>
    Private Sub btnGpsEntidadePadrao_Click(sender As System.Object, e As EventArgs) Handles btnGpsEntidadePadrao.Click
        Me.PesquisarEntidade(Me.txtGpsEntidadePadrao, Me.lblGpsEntidadePadrao)
    End Sub

    Private Sub btnGpsFormaPagamentoPadrao_Click(sender As System.Object, e As EventArgs) Handles btnGpsFormaPagamentoPadrao.Click
        Me.PesquisarFormaPagamento(Me.txtGpsFormaPagamentoPadrao, Me.lblGpsFormaPagamentoPadrao)
    End Sub

    Private Sub btnGpsCarteiraPadrao_Click(sender As System.Object, e As EventArgs) Handles btnGpsCarteiraPadrao.Click
        Me.PesquisarCarteira(Me.txtGpsCarteiraPadrao, Me.lblGpsCarteiraPadrao)
    End Sub

#End Region

#Region "FGTS"

    ''' <summary>
    ''' The FGTS section follows the same pattern: entity, payment method and carteira lookups into
    ''' the Fgts fields.
    ''' </summary>
    Private Sub btnFgtsEntidadePadrao_Click(sender As System.Object, e As EventArgs) Handles btnFgtsEntidadePadrao.Click
        Me.PesquisarEntidade(Me.txtFgtsEntidadePadrao, Me.lblFgtsEntidadePadrao)
    End Sub

    Private Sub btnFgtsFormaPagamentoPadrao_Click(sender As System.Object, e As EventArgs) Handles btnFgtsFormaPagamentoPadrao.Click
        Me.PesquisarFormaPagamento(Me.txtFgtsFormaPagamentoPadrao, Me.lblFgtsFormaPagamentoPadrao)
    End Sub

    Private Sub btnFgtsCarteiraPadrao_Click(sender As System.Object, e As EventArgs) Handles btnFgtsCarteiraPadrao.Click
        Me.PesquisarCarteira(Me.txtFgtsCarteiraPadrao, Me.lblFgtsCarteiraPadrao)
    End Sub

#End Region

#Region "Folha de Pagamento"

    ''' <summary>
    ''' The payroll section follows the same pattern: entity, payment method and carteira lookups
    ''' into the FolhaPagamento fields.
    ''' </summary>
    Private Sub btnFolhaPagamentoEntidadePadrao_Click(sender As System.Object, e As EventArgs) Handles btnFolhaPagamentoEntidadePadrao.Click
        Me.PesquisarEntidade(Me.txtFolhaPagamentoEntidadePadrao, Me.lblFolhaPagamentoEntidadePadrao)
    End Sub

    Private Sub btnFolhaPagamentoFormaPagamentoPadrao_Click(sender As System.Object, e As EventArgs) Handles btnFolhaPagamentoFormaPagamentoPadrao.Click
        Me.PesquisarFormaPagamento(Me.txtFolhaPagamentoFormaPagamentoPadrao, Me.lblFolhaPagamentoFormaPagamentoPadrao)
    End Sub

    Private Sub btnFolhaPagamentoCarteiraPadrao_Click(sender As System.Object, e As EventArgs) Handles btnFolhaPagamentoCarteiraPadrao.Click
        Me.PesquisarCarteira(Me.txtFolhaPagamentoCarteiraPadrao, Me.lblFolhaPagamentoCarteiraPadrao)
    End Sub

#End Region

#Region "Conta Bancária"

    ''' <summary>
    ''' This section offers only the payment-method and carteira lookups, with no entity lookup, and
    ''' both write to the ContaPagar fields.
    ''' </summary>
    Private Sub btnContaPagarFormaPagamentoPadrao_Click(sender As System.Object, e As EventArgs) Handles btnContaPagarFormaPagamentoPadrao.Click
        Me.PesquisarFormaPagamento(Me.txtContaPagarFormaPagamentoPadrao, Me.lblContaPagarFormaPagamentoPadrao)
    End Sub

    Private Sub btnContaPagarCarteiraPadrao_Click(sender As System.Object, e As EventArgs) Handles btnContaPagarCarteiraPadrao.Click
        Me.PesquisarCarteira(Me.txtContaPagarCarteiraPadrao, Me.lblContaPagarCarteiraPadrao)
    End Sub

#End Region

End Class
