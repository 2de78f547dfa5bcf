''' <summary>
''' Edits the product lines (TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO) attached to one service item
''' of a maintenance order. The constructor loads the user's permissions and fills the header from
''' the order and service-item keys. It then lists the existing lines in the grid and opens either
''' an empty new entry or, for a finished order, browse mode. Toolbar buttons, shortcut keys, grid
''' double-clicks and Enter in the last field all lead to Novo, Gravar, Alterar, Excluir, Cancelar
''' or Localizar, which switch buttons and fields through ControlarBotoes. Rows are read and written
''' by matching control Tags to columns, keyed by txtLancamento, txtItemServico and txtItem. The
''' shared flag ordemFinalizada stops new entries, edits and deletions on a finished order.
''' </summary>
Public Class frmPraticagemManutencaoOrdemProduto

#Region "Variáveis do Formulário"

    ''' <summary>
    ''' Permission row for this form, filled in the constructor; its X_ACESSO, X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR flags gate set-up, closing and the button states, and LiberarRecursos closes
    ''' it when the form closes.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Mode text written by the action methods: "NOVO", "EDITANDO", "EXCLUINDO" or "NORMAL".
    ''' </summary>
    Private estado As String
    ''' <summary>
    ''' Set only by the constructor, and only when the caller passes True; Novo, Alterar and Excluir
    ''' do nothing or ask to cancel while it is True.
    ''' </summary>
    Private ordemFinalizada As Boolean = False

    ''' <summary>
    ''' Commands for ControlarBotoes, choosing which buttons and fields are enabled.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

#End Region

#Region "Métodos de Construção"

    ''' <summary>
    ''' Order matters here: permissions must be loaded before the access check reads them, and the
    ''' header must be filled before PesquisarDadosGrid, whose query reads txtLancamento and
    ''' txtItemServico.
    ''' </summary>
    Public Sub New(ByVal codigoOrdem As String, ByVal codigoItemServico As String, ByVal ordemFinalizada As Boolean)

        MyBase.New()
        InitializeComponent()
        ShowInTaskbar = False
        MinimizeBox = False
        WindowState = FormWindowState.Maximized
        AutoScroll = True
        KeyPreview = True

        Dim gerenciadorTabs As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            gerenciadorTabs.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            'Carrega permissões de acesso do usuário para esse formulário
            Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)

            'Carrega as Dicas da Barra de Menu
            Procedures.Dicas_BarraMenu(Me, bar_Menu)

            'Carrega Configurações do Usuário
            Procedures.Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()

            lblProduto.Text = ""
            lblAlmoxarifado.Text = ""

            ' When this test holds, the constructor returns early, leaving the header, grid and
            ' button states unset.
            If Not _tbPermissoes.Fields("X_ACESSO").Value And Variaveis.Codigo_Usuario Then
                Exit Sub
            End If

            'Carrega dados do cabeçalho sendo os da chave primária da tabela pai de detalhamento
            Dim sql = String.Format("SELECT TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_ORDEM,TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA, DS_PRATICAGEM_LANCHA,TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO, DS_PRATICAGEM_PLANO_MANUTENCAO,TBL_MATERIAIS.CD_MATERIAL as CD_SERVICO, DS_MATERIAL as DS_SERVICO,CD_ITEM as CD_ITEM_SERVICO               
                            FROM TBL_PRATICAGEM_MANUTENCAO_ORDEM
                            INNER JOIN TBL_PRATICAGEM_LANCHA ON TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_PRATICAGEM_LANCHA
                            INNER JOIN TBL_PRATICAGEM_PLANO_MANUTENCAO ON TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_PRATICAGEM_PLANO_MANUTENCAO
                            INNER JOIN TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO ON TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ORDEM = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_ORDEM
                            INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_MATERIAL
                            WHERE TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ORDEM = {0} and TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ITEM = {1}", codigoOrdem, codigoItemServico)

            ' Fills only the header group from the single joined row; the service material's code
            ' and name are aliased to CD_SERVICO and DS_SERVICO so they reach the service fields.
            ' If no row is found, the form closes.
            If Not FuncoesPraticagem.LocalizarDadosPorTag(Me.gpxCabecalho.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM", sql) Then
                Me.Close()
                Exit Sub
            End If

            ' With per-warehouse control off (flag 0), the warehouse input, label and search
            ' button are hidden; ValidarDadosInformados and the Enter handler test Visible, so the
            ' warehouse is then neither required nor waited for.
            If Variaveis.X_Controle_por_Almoxarifado = 0 Then
                Me.txtAlmoxarifado.Visible = False
                Me.lblAlmoxarifado.Visible = False
                Me.lbkAlmoxarifado.Text = ""
                Me.btnAlmoxarifado.Visible = False
            End If

            txtServico.Tag = ""
            ' The grid and the item count and total boxes are filled for the header's order and
            ' service item.
            PesquisarDadosGrid()

            'Define o tipo de estado: Novo,Editando... etc
            If ordemFinalizada Then
                ' A finished order opens in browse mode only. Otherwise Novo(False) starts an
                ' empty entry without any save prompt.
                ControlarBotoes(LOCALIZAR_REGISTRO)
                Me.ordemFinalizada = ordemFinalizada
            Else
                Novo(False)
            End If

        Catch ex As Exception
            ' Any set-up error is reported through Trata_Erros with the method name appended.
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Métodos de Interface"

    ''' <summary>
    ''' KeyPreview, set in the constructor, lets the form see keys before the focused control, so
    ''' shortcuts work from any field.
    ''' </summary>
    Private Sub frmPraticagemManutencaoOrdemProduto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Me.ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemManutencaoOrdemProduto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Every key press on the form also goes through Procedures.Enter_Tab first, because of
        ' KeyPreview.
        Procedures.Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemManutencaoOrdemProduto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.LiberarRecursos()
    End Sub

#End Region

#Region "Eventos de Formulário e Tela"

    ''' <summary>
    ''' Prompts only for users with X_Alterar. A disabled btnEditar means a new or edited line is
    ''' pending. Cancel keeps the form open; Yes closes only if Gravar succeeds; No clears the error
    ''' icons and discards the entry. When the MDI parent is closing, the form disposes itself in
    ''' each closing path.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If Me._tbPermissoes.Fields("X_Alterar").Value = True Then

                If Not btnEditar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbDefaultButton3 + MsgBoxStyle.Question + vbAbortRetryIgnore + vbOKCancel, My.Application.Info.Title)

                        Case Is = vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = vbYes
                            If Me.Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    ' Disposed explicitly only when the close comes from the MDI
                                    ' parent.
                                    MyBase.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If

                        Case Is = vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                Else
                    'Libera o Form da Memória
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        MyBase.Dispose()
                    End If

                End If
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Barra de Menu"

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        ' Passing True makes Novo offer to save a pending edit before clearing the fields.
        Me.Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' The Boolean result is not used here; Gravar reports its own validation failures.
        Me.Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Me.Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Me.Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Procedures.Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the shared materials search. The chosen code comes back through the globals
    ''' SelecionouRegistroPesquisa and Codigo_Pesquisado. The flag is reset so a later search is not
    ''' taken as selected. The lookup filter X_SERVICO = 0 admits only non-service materials, and
    ''' CalculaTotal then refreshes cost and total for the new product.
    ''' </summary>
    Private Sub btnProduto_Click(sender As Object, e As EventArgs) Handles btnProduto.Click

        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_MATERIAIS", lblProduto, txtProduto, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 0", True, False)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtProduto, "", ErrorIconAlignment.MiddleLeft)
            CalculaTotal()
        End If

    End Sub

    ''' <summary>
    ''' Loads the double-clicked line into the fields by its CD_ITEM; an empty grid is ignored.
    ''' </summary>
    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick

        If dgvDetalhamento.RowCount > 0 Then
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If

    End Sub

#End Region

#Region "Botões de Pesquisa"

    ''' <summary>
    ''' Builds a four-column warehouse search and reads the choice back through the same global flag
    ''' and code as the product search.
    ''' </summary>
    Private Sub btnAlmoxarifado_Click(sender As System.Object, e As System.EventArgs) Handles btnAlmoxarifado.Click

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Almoxarifados"
        parametros.AdicionarColunaGrid("Código", "CD_ALMOXARIFADO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_ALMOXARIFADO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Empresa", "CD_EMPRESA", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_MATERIAIS_ALMOXARIFADO"
        parametros.sqlPesquisa = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_FILIAL, CD_EMPRESA FROM TBL_MATERIAIS_ALMOXARIFADO "

        Dim frm As New frmPesquisaPadraoPraticagem(parametros, 0)
        frm.ShowDialog()
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_MATERIAIS_ALMOXARIFADO", Me.lblAlmoxarifado, Me.txtAlmoxarifado, "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "", True, False)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    Private Sub cmbTipoCalculo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoCalculo.SelectedIndexChanged

        ' The calculation type picks where the unit cost comes from, so cost and total are
        ' recomputed.
        CalculaTotal()

    End Sub

#End Region

#Region "Eventos de Objetos"

    ''' <summary>
    ''' After a mouse click on a search button, a Tab key moves focus on so the button does not keep
    ''' it.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnProduto.MouseClick, btnAlmoxarifado.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Enter saves from the last entry field. With the warehouse box visible, Enter in
    ''' txtValorTotal does nothing so the user goes on to the warehouse, and Enter there saves; with
    ''' it hidden, Enter in txtValorTotal saves.
    ''' </summary>
    Private Sub txtObservacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorTotal.KeyDown, txtAlmoxarifado.KeyDown
        If e.KeyCode = Keys.Enter Then
            If sender Is txtValorTotal And txtAlmoxarifado.Visible Then
                Return
            Else
                Me.Gravar()
            End If
        End If

    End Sub

    ''' <summary>
    ''' txtQuantidade is also handled by CamposNumericosFlutuantes_Validating, so CalculaTotal runs
    ''' from both handlers on each validation.
    ''' </summary>
    Private Sub txtQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtQuantidade.Validating
        If Me.txtQuantidade.Text <> "" Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtQuantidade, "", ErrorIconAlignment.MiddleLeft)
        End If

        CalculaTotal()

    End Sub

    Private Sub txtAlmoxarifado_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtAlmoxarifado.Validating
        ' The typed code is looked up; only a successful lookup clears the error icon.
        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtAlmoxarifado.Text, "TBL_MATERIAIS_ALMOXARIFADO", Me.lblAlmoxarifado, Me.txtAlmoxarifado, "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "", True, False) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Each key's char code goes through Funcoes.Numeros and is replaced by the code it returns;
    ''' this covers the three integer-code boxes.
    ''' </summary>
    Private Sub CamposNumerico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlmoxarifado.KeyPress, txtItem.KeyPress, txtProduto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtQuantidade.KeyPress, txtValorCusto.KeyPress, txtValorTotal.KeyPress
        ' Funcoes.NumerosD also receives the text of the active control, the box being typed in,
        ' along with the key.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtProduto_Validating(sender As Object, e As EventArgs) Handles txtProduto.Validating
        ' Uses the same non-service filter as the product search; cost and total are recalculated
        ' only when the code is found.
        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtProduto.Text, "TBL_MATERIAIS", Me.lblProduto, Me.txtProduto, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 0", True, False) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtProduto, "", ErrorIconAlignment.MiddleLeft)
            CalculaTotal()
        End If
    End Sub

    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorCusto.Validating, txtQuantidade.Validating, txtValorTotal.Validating
        ' Each of the three decimal boxes is checked by the shared routine before the total is
        ' recomputed.
        FuncoesPraticagem.ValidarCampoNumericoFlutuante(DirectCast(sender, TextBox))
        CalculaTotal()
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        ' Escape on the menu bar runs the closing prompt with a built MdiFormClosing event, so a
        ' Yes or No answer disposes the form through the MdiFormClosing branches rather than
        ' through Close.
        If e.KeyCode = Keys.Escape Then
            Dim evento As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Me.Evento_FormClosing(Me, evento)
        End If
    End Sub

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Each index points into the main form's shared menu image list and must match that list's
    ''' order.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        ' Ícones para os botões da barra de menus 
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images(1)
        Me.btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btnNovo.Image = frm_Principal.img_Menus.Images(0)
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images(5)
    End Sub

    ''' <summary>
    ''' Looks up one product line by order, service item and item and fills every form control whose
    ''' Tag names a column. If found, it shows browse mode and reloads the product and warehouse
    ''' names, with no X_SERVICO filter. If not found, txtProduto is cleared before Novo(True),
    ''' which makes Novo skip its save prompt and just start a new entry.
    ''' </summary>
    Private Sub Localizar(ByVal codigoItem As String)

        Dim sql As String = String.Format(" Select TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO.*
                             from TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO
                             where CD_ORDEM = {0} and CD_ITEM_SERVICO = {1} and CD_ITEM = {2}", txtLancamento.Text, txtItemServico.Text, codigoItem)

        If FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO", sql) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)

            '########## Buscando nomes de campos de pesquisas #################
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtProduto.Text, "TBL_MATERIAIS", lblProduto, txtProduto, "DS_MATERIAL", "CD_MATERIAL", "", True, False)
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtAlmoxarifado.Text, "TBL_MATERIAIS_ALMOXARIFADO", Me.lblAlmoxarifado, Me.txtAlmoxarifado, "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "", True, False)
            '###################################################################

        Else
            If txtProduto.Enabled Then
                txtProduto.Focus()
            End If
            txtProduto.Text = ""
            Novo(True)
        End If

    End Sub


    ''' <summary>
    ''' Shortcuts act only without Shift. The key codes come from Variaveis, and F5 opens the search
    ''' for the focused product or warehouse box.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)

        If Shift = False Then

            Select Case KeyCode
                ' Cancelar
                Case Variaveis.Cd_Cancelar
                    Me.Cancelar()
                    ' Alterar
                Case Variaveis.Cd_Editar
                    Me.Alterar()
                Case Variaveis.Cd_Excluir
                    Me.Excluir()
                Case Variaveis.Cd_InfoTab
                    Procedures.Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO", "")
                Case Variaveis.Cd_Novo
                    Me.Novo(True)
                Case Variaveis.Cd_Sair
                    Me.Close()
                Case Variaveis.Cd_Salvar
                    Me.Gravar()
                Case Keys.F5
                    Me.ChamarPesquisasSecundariosDigitacao()
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Returns False without saving in browse mode (Salvar disabled) or on failed validation.
    ''' </summary>
    Private Function Gravar() As Boolean

        If Not btnSalvar.Enabled Then Return False

        If Not ValidarDadosInformados() Then Return False

        ' A new line takes the next item number, max(cd_item) + 1 for this order and service item:
        ' with items 1, 2 and 5 the new one is 6; with none, the "0" default gives 1.
        If txtItem.Text = "" Then txtItem.Text = Funcoes.ToInteger(Funcoes.retornarValorConsulta(Of String)(String.Format("select max(cd_item) from TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO where CD_ORDEM = {0} and CD_ITEM_SERVICO = {1}", txtLancamento.Text, txtItemServico.Text), "0", False), 0) + 1

        Dim filtro As String = String.Format("CD_ITEM_SERVICO = {0} and CD_ORDEM = {1} and CD_ITEM = {2}", txtItemServico.Text, txtLancamento.Text, txtItem.Text)

        ' The Tag-mapped controls are written under the three-key filter; on failure the form
        ' stays in its current mode.
        If Not FuncoesPraticagem.GravarDadosPorTagFiltro(Me.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO", filtro, "") Then
            Return False
        End If

        'Conclui o processo de gravação retornando ao estado normal do formulário
        Me.estado = "NORMAL"
        ' After a save the form returns to browse mode and reloads the grid, which also refreshes
        ' the item count and total.
        ControlarBotoes(LOCALIZAR_REGISTRO)
        PesquisarDadosGrid()
        Return True
    End Function

    Private Sub Alterar()

        ' Editing is only possible from browse mode, where btnEditar is on, and never on a
        ' finished order. Focus goes to the quantity.
        If btnEditar.Enabled And ordemFinalizada = False Then
            Me.estado = "EDITANDO"
            ControlarBotoes(ALTERAR_REGISTRO)
            txtQuantidade.Focus()
        End If

    End Sub

    Private Sub Excluir()

        ' Deletion runs only while btnExcluir is enabled and a stored item is shown, and never on
        ' a finished order. Otherwise, e.g. for a new entry, the user is asked whether to cancel it.
        If btnExcluir.Enabled And txtItem.Text <> "" And ordemFinalizada = False Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Me.estado = "EXCLUINDO"
            ' DoEvents lets the status text repaint before the confirmation box appears.
            Application.DoEvents()
            If MsgBox(String.Format("Confirma Exclusão do item {0}?", txtItem.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' The loading indicator started here is ended by Loading_Fim in ControlarBotoes'
                ' new-entry branch, reached through Novo(False) below.
                Procedures.Loading_Inicia(False)

                Try
                    ' Apgando o registro
                    Procedures.Deleta_Dados("TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO", String.Format("CD_ORDEM = {0} and CD_ITEM_SERVICO = {1} and CD_ITEM = {2}", txtLancamento.Text, txtItemServico.Text, txtItem.Text))
                Catch ex As Exception
                    ' A failed delete is reported, but the grid is still reloaded and a new entry
                    ' started.
                    Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
                End Try

                PesquisarDadosGrid()
                Novo(False)
            End If
        Else
            ' Reached for a new, unsaved entry (txtItem empty) or a finished order; Yes discards
            ' the fields.
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Novo(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each check only sets an error icon. The decision comes from Verifica_ErrorProvider, so icons
    ''' left earlier by Validating handlers also block the save. The warehouse is required only
    ''' while its box is visible.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If Not IsNumeric(Me.txtProduto.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtProduto, "É necessário informar o produto.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(Me.txtQuantidade.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtQuantidade, "É necessário informar a quantidade do produto.", ErrorIconAlignment.MiddleLeft)
        If Me.txtAlmoxarifado.Visible And Not IsNumeric(Me.txtAlmoxarifado.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtAlmoxarifado, "É necessário informar o almoxarifado do produto.", ErrorIconAlignment.MiddleLeft)

        frm_Principal.st_Status.Text = "Pronto."

        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' On failure, focus moves to a field that carries an error.
            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Does nothing on a finished order. With validarRegistro True it exits when btnNovo is
    ''' disabled, as in new-entry mode. It asks to save only while an existing line is being edited
    ''' (Editar off, Salvar on, product filled), and a failed save stops it. It then clears the
    ''' fields for a new entry.
    ''' </summary>
    Private Sub Novo(ByVal validarRegistro As Boolean)
        If Not ordemFinalizada Then
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Me.estado = "NOVO"
            Application.DoEvents()
            If validarRegistro Then
                If btnNovo.Enabled Then
                    If Not btnEditar.Enabled Then
                        If btnSalvar.Enabled Then
                            If txtProduto.Text <> "" Then
                                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    If Not Gravar() Then Exit Sub
                                End If
                            End If
                        End If
                    End If
                Else
                    Exit Sub
                End If
            End If

            ControlarBotoes(ADICIONAR_REGISTRO)
            frm_Principal.st_Status.Text = "Pronto."
        End If
    End Sub

    Private Sub Cancelar()

        ' A numeric item reloads the stored line, discarding edits; an empty item resets to a
        ' blank new entry.
        If IsNumeric(Me.txtItem.Text) Then
            Localizar(Me.txtItem.Text)
        Else
            Me.estado = "NOVO"
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If

    End Sub

    ''' <summary>
    ''' When the user has none of the insert, delete and alter permissions, every button and panel
    ''' field is disabled, except for ALTERAR_REGISTRO, which skips this test. The new-entry and
    ''' edit branches also check their own flag. For example, a user with only X_ALTERAR who asks
    ''' for ADICIONAR_REGISTRO passes the first test, and nothing changes.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If Comando <> ALTERAR_REGISTRO AndAlso Not Me._tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not Me._tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not Me._tbPermissoes.Fields("X_ALTERAR").Value Then
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
                btnCancelar.Enabled = False
                FuncoesPraticagem.DesabilitarControles(Me.pnlProdutos.Controls, False)
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        If CBool(Me._tbPermissoes.Fields("X_INCLUIR").Value) Then
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            ' Excluir stays enabled in new-entry mode so that, with txtItem empty,
                            ' it offers to cancel the entry.
                            btnExcluir.Enabled = True
                            btnNovo.Enabled = False
                            btnSalvar.Enabled = True

                            ' The panel fields are reset to their Tag-driven defaults for the new
                            ' line.
                            FuncoesPraticagem.InicializaCamposPorTag(Me.pnlProdutos.Controls)

                            Me.AtivaCamposEdicao()

                            frm_Principal.ErrorProvider.Clear()
                            Loading_Fim(False)

                            bar_Menu.Focus()
                        End If
                    Case ALTERAR_REGISTRO
                        If CBool(Me._tbPermissoes.Fields("X_ALTERAR").Value) Then
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = True
                            btnSalvar.Enabled = True

                            ' Field values are kept; only editing is switched on.
                            AtivaCamposEdicao()

                            FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                        End If
                    Case LOCALIZAR_REGISTRO
                        ' Browse mode is set without a permission check; only Novo and Editar stay
                        ' enabled.
                        FuncoesPraticagem.DesabilitarControles(Me.pnlProdutos.Controls, False)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = True
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = True
                        btnSalvar.Enabled = False
                        txtValorCusto.Enabled = False
                        FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch exi As System.Exception
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", exi.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Every TextBox in the panel is enabled first, and then DesativarCamposReadOnly switches the
    ''' key and computed fields back off; reversing the order would leave them editable.
    ''' </summary>
    Private Sub AtivaCamposEdicao()

        For Each c As TextBox In Me.pnlProdutos.Controls.OfType(Of TextBox)
            c.Enabled = True
        Next

        DesativarCamposReadOnly()

        cmbTipoCalculo.Enabled = True
        btnProduto.Enabled = True
        btnAlmoxarifado.Enabled = True

    End Sub

    ''' <summary>
    ''' Item keys come from the header and Gravar, and the total comes from CalculaTotal, so these
    ''' are never typed.
    ''' </summary>
    Private Sub DesativarCamposReadOnly()
        txtPlano.Enabled = False
        txtItemServico.Enabled = False
        txtServico.Enabled = False
        txtItem.Enabled = False
        txtValorTotal.Enabled = False
    End Sub

    Private Sub LiberarRecursos()

        ' The recordset is closed only when open, before the generic form release.
        If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then _tbPermissoes.Close()
        _tbPermissoes = Nothing

        Procedures.Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' Returns True when the order and service item have product lines. Otherwise it sets the count
    ''' to 0 and the total to "0,00". The Boolean default False is also returned after a reported
    ''' error.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Try

            Dim sql As String = String.Format("SELECT CD_ITEM,TBL_MATERIAIS.CD_MATERIAL, DS_MATERIAL, VL_QUANTIDADE,VL_UNITARIO, VL_TOTAL
                                          from TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO
                                          join TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO.CD_MATERIAL
                                          WHERE CD_ORDEM = {0} and CD_ITEM_SERVICO = {1}", txtLancamento.Text, txtItemServico.Text)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim ds_Pesquisa As New DataSet
            Dim bs_Pesquisa As New BindingSource

            Set_Data_Pesquisa(sql, ds_Pesquisa, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO", 0)

            bs_Pesquisa = New BindingSource With {.DataSource = ds_Pesquisa, .DataMember = "TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO"}
            ' The user's saved sort order is applied before binding.
            Procedures.Ordenar_Dados_Configuracao_Usuario(bs_Pesquisa)

            dgvDetalhamento.DataSource = bs_Pesquisa

            frm_Principal.st_Status.Text = "Pronto."

            If bs_Pesquisa.Count = 0 Then
                txtQuantidadeItens.Text = "0"
                txtTotalProdutos.Text = "0,00"
                Return False ' Não teve resultado a consulta
            Else
                txtQuantidadeItens.Text = bs_Pesquisa.Count
                ' The total comes from a separate SUM query, with a dot turned into a decimal
                ' comma, so "123.45" shows as "123,45".
                txtTotalProdutos.Text = Funcoes.retornarValorConsulta(Of String)(String.Format("select SUM(VL_TOTAL) from TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO where CD_ORDEM = {0} and CD_ITEM_SERVICO = {1}", txtLancamento.Text, txtItemServico.Text), "0,00", False).Replace(".", ",")
            End If

            Return True
        Catch ex As Exception
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Unit cost source by calculation type: 0 lets the user type the cost, 1 loads
    ''' VL_ULTIMA_COMPRA and 2 loads VL_CUSTO_MEDIO from TBL_MATERIAIS_ESTOQUE into txtValorCusto
    ''' and locks it. Any other index leaves the cost unchanged. The total is then cost times
    ''' quantity.
    ''' </summary>
    Private Function CalculaTotal()

        If IsNumeric(txtProduto.Text) Then
            Select Case cmbTipoCalculo.SelectedIndex
                Case Is = 0
                    txtValorCusto.Enabled = True
                Case Is = 1
                    ' txtValorCusto is passed where the lookup helper normally gets the name
                    ' label, so the looked-up value is written into the cost box.
                    FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtProduto.Text, "TBL_MATERIAIS_ESTOQUE", txtValorCusto, txtProduto, "VL_ULTIMA_COMPRA ", "CD_MATERIAL", "", True, False)
                    txtValorCusto.Enabled = False
                Case Is = 2
                    FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtProduto.Text, "TBL_MATERIAIS_ESTOQUE", txtValorCusto, txtProduto, "VL_CUSTO_MEDIO", "CD_MATERIAL", "", True, False)
                    txtValorCusto.Enabled = False
            End Select

            Format(txtValorCusto.Text, "Standard")

            FuncoesPraticagem.ValidarCampoNumericoFlutuante(txtValorCusto)
        End If

        ' An empty cost or quantity gives "0,00". If ToDecimal reads 12,50 and 3, the product
        ' 37.50 is shown as 37,50.
        If txtValorCusto.Text = "" Or txtQuantidade.Text = "" Then
            txtValorTotal.Text = "0,00"
        Else
            txtValorTotal.Text = (Funcoes.ToDecimal(txtValorCusto.Text, 0) * Funcoes.ToDecimal(txtQuantidade.Text, 0)).ToString.Replace(".", ",")
        End If

    End Function

    ''' <summary>
    ''' F5 opens the search for whichever of the product or warehouse box has focus; with neither
    ''' focused, nothing happens.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        If (txtProduto.Focused = True) Then
            btnProduto.PerformClick()
            Exit Sub
        End If

        If (txtAlmoxarifado.Focused = True) Then
            btnAlmoxarifado.PerformClick()
            Exit Sub
        End If
    End Sub

#End Region

End Class
