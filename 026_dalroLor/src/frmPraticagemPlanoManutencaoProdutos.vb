' Edits the products attached to one service item of a maintenance plan, stored as rows of
' TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS keyed by plan code, service item and product item
' number. The constructor loads the service header and refreshes stored costs. It then fills the
' grid and opens the form in add mode. Every mode change goes through ControlarBotoes, and the
' Enabled state of the toolbar buttons is itself the mode flag that Gravar, Alterar, Excluir, Novo
' and the closing prompt check. Entering locate mode snapshots the screen values into the two
' Vetor arrays and writes a change log when an earlier snapshot exists. CalculaTotal picks the
' unit cost from the chosen calculation type and shows cost times quantity.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio

Public Class frmPraticagemPlanoManutencaoProdutos

    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in the constructor; its X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' fields decide which modes ControlarBotoes may enter and whether the closing prompt appears,
    ''' and LiberarRecursos closes and releases it.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset

    Private estado As String
    ''' <summary>
    ''' Snapshot of the screen values taken each time ControlarBotoes enters locate mode.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Localizar resets this to a single element, so the locate step right after a load only
    ''' records a baseline; after a save, the baseline from that load is compared with the new
    ''' values when it holds more than one element.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' CD_ID of the loaded row, or 0 when none is loaded; set by Localizar, reset by Novo, and used
    ''' for the change log and the history search.
    ''' </summary>
    Private codigoIdAtual As Integer = 0

    ''' <summary>
    ''' Commands understood by ControlarBotoes.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

#Region "Métodos Referentes ao Formulário"

    ''' <summary>
    ''' Both codes are inserted as bare values into the SQL filters built here, and the header
    ''' controls they fill are read back by every later query of the form.
    ''' </summary>
    Public Sub New(ByVal codigoPlano As String, ByVal codigoItemServico As String)

        InitializeComponent()

        ShowInTaskbar = False
        MinimizeBox = False
        WindowState = FormWindowState.Maximized
        AutoScroll = True
        ' KeyPreview lets the form's KeyDown see shortcut keys before the focused control does.
        KeyPreview = True

        Dim TabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me) 'configura tab

        Try

            TabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst) ' Seta a ordem de foco dos campos.

            Get_Permissao_Usuario(_tbPermissoes, Me) ' Pesquisa as Permições de Acesso do Usuário.

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()
            lblProduto.Text = ""
            lblAlmoxarifado.Text = ""

            ' With plan 12 and service item 3 the filter ends "CD_PRATICAGEM_PLANO_MANUTENCAO = 12
            ' and CD_ITEM_SERVICO = 3"; only the header group box is filled from it.
            Dim filtro As String = String.Format("Select * from TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS where CD_PRATICAGEM_PLANO_MANUTENCAO = {0} and CD_ITEM_SERVICO = {1}", codigoPlano, codigoItemServico)

            ' If no service row matches, the constructor stops here: no cost refresh, no grid load
            ' and no mode set.
            If LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", filtro) Then
                BuscaNomePesquisaSecundaria(codigoPlano, "TBL_PRATICAGEM_PLANO_MANUTENCAO", lblPlano, txtPlano, "DS_PRATICAGEM_PLANO_MANUTENCAO", "CD_PRATICAGEM_PLANO_MANUTENCAO", "", True, False)
                ' txtServico was filled by the header load; the X_SERVICO = 1 filter accepts only
                ' materials flagged as services, while the product lookups use X_SERVICO = 0.
                BuscaNomePesquisaSecundaria(txtServico.Text, "TBL_MATERIAIS", lblServico, txtServico, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 1", True, False)
            Else
                Exit Sub
            End If

            ' Runs only after the header load because the UPDATE reads txtPlano and
            ' txtItemServico, so the grid loaded next shows refreshed costs.
            AtualizarValoresCustosProdutos()

            ' With warehouse control off, the warehouse fields are hidden, and
            ' ValidarDadosInformados then skips the warehouse check because it tests Visible.
            If Variaveis.X_Controle_por_Almoxarifado = 0 Then
                txtAlmoxarifado.Visible = False
                lblAlmoxarifado.Visible = False
                lbkAlmoxarifado.Text = ""
                btnAlmoxarifado.Visible = False
            End If

            ' Cleared after the header load has filled it, so the field no longer carries a tag
            ' when later tag-driven loads and saves walk Me.Controls.
            txtServico.Tag = ""

            PesquisarDadosGrid()
            ' False skips Novo's save prompt, since nothing has been typed yet.
            Novo(False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frmPraticagemPlanoManutencaoProdutos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shift-modified keys are ignored by ExecutarAcaoTeclaAtalho.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemPlanoManutencaoProdutos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemPlanoManutencaoProdutos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Prompts only for users with alter permission and only while btnEditar is disabled, which is
    ''' true in add and alter modes.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Select Case _tbPermissoes!X_Alterar = True
                Case True
                    If Not btnEditar.Enabled Then
                        ' vbOKCancel (1) plus vbAbortRetryIgnore (2) add up to 3, the
                        ' Yes/No/Cancel button set; vbDefaultButton3 makes Cancel the default.
                        Select Case MsgBox(Me.Text + " não salvo." & Chr(13) & "Salvar Registro?", vbOKCancel + vbQuestion + vbDefaultButton3 + vbAbortRetryIgnore, My.Application.Info.Title)
                            Case vbCancel
                                e.Cancel = True
                            Case vbYes
                                If Gravar() Then
                                    ' The form is disposed only for MdiFormClosing, the reason the
                                    ' Escape handler on the menu bar also passes, so Yes and No
                                    ' close the form from there.
                                    If e.CloseReason = CloseReason.MdiFormClosing Then
                                        Me.Dispose()
                                    End If
                                Else
                                    ' A failed save keeps the form open so the entered data is not
                                    ' lost.
                                    e.Cancel = True
                                End If
                            Case vbNo
                                ' Discarding the changes also drops the validation marks left on
                                ' the shared error provider.
                                frm_Principal.ErrorProvider.Clear()
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                        End Select
                    Else
                        If e.CloseReason = CloseReason.MdiFormClosing Then
                            Me.Dispose()
                        End If
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Eventos dos Controles"

    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click
        Novo()
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        ' Shows table information for the products table, the same action as the info shortcut
        ' key.
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", "")
    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub


    Private Sub btnProduto_Click(sender As Object, e As EventArgs) Handles btnProduto.Click
        ' Tells the material search which form called it; the selection comes back through
        ' Variaveis.SelecionouRegistroPesquisa and Codigo_Pesquisado.
        Variaveis.frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            ' The shared flag is reset at once so a later search check does not see this
            ' selection.
            Variaveis.SelecionouRegistroPesquisa = False
            BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_MATERIAIS", lblProduto, txtProduto, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 0", True, False)
            Provider_Erro(frm_Principal.ErrorProvider, txtProduto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' A new product can change the unit cost when the calculation type reads it from
            ' stock.
            CalculaTotal()
        End If
    End Sub

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        If dgvDetalhamento.RowCount > 0 Then
            ' Loads the clicked row by its CD_ITEM_PRODUTO column, one of the columns selected by
            ' PesquisarDadosGrid.
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM_PRODUTO").Value)
        End If
    End Sub

    Private Sub btnAlmoxarifado_Click(sender As Object, e As EventArgs) Handles btnAlmoxarifado.Click

        ' Builds the column layout and query for the generic search dialog; only the name column
        ' is flagged differently in the third argument.
        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Almoxarifados"
        parametros.AdicionarColunaGrid("Código", "CD_ALMOXARIFADO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_ALMOXARIFADO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Empresa", "CD_EMPRESA", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_MATERIAIS_ALMOXARIFADO"
        parametros.sqlPesquisa = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_FILIAL, CD_EMPRESA FROM TBL_MATERIAIS_ALMOXARIFADO "

        Dim Pesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        ' Modal, so the selection flag is checked only after the dialog closes.
        Pesquisa.ShowDialog()

        If Variaveis.SelecionouRegistroPesquisa Then

            Variaveis.SelecionouRegistroPesquisa = False
            BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_MATERIAIS_ALMOXARIFADO", lblAlmoxarifado, txtAlmoxarifado, "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "", True, False)
            Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub cmbTipoCalculo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoCalculo.SelectedIndexChanged
        ' Switching between informed, last purchase and average cost reloads the unit cost and the
        ' total.
        CalculaTotal()
    End Sub

    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As System.EventArgs) Handles btnProduto.MouseClick, btnAlmoxarifado.MouseClick
        ' Moves focus off a search button after a mouse click so it does not stay on the button.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' For an Integer, Nothing compares as 0, so the history opens only when a saved row is
        ' loaded.
        If codigoIdAtual <> Nothing Then
            Variaveis.frm_Nome = "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS"
            Variaveis.Codigo_Pesquisado = codigoIdAtual

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub txtObservacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObservacao.KeyDown
        ' Enter in the last field saves, and Gravar itself checks that saving is allowed.
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub

    Private Sub txtQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txtQuantidade.Validating
        ' Filling the quantity clears its error mark; the total is recomputed even when it stays
        ' empty.
        If Not txtQuantidade.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtQuantidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
        CalculaTotal()
    End Sub

    Private Sub txtAlmoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txtAlmoxarifado.Validating
        ' The error mark is cleared only when the warehouse code is found.
        If BuscaNomePesquisaSecundaria(txtAlmoxarifado.Text, "TBL_MATERIAIS_ALMOXARIFADO", lblAlmoxarifado, txtAlmoxarifado, "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        txtItem.KeyPress,
        txtQuantidade.KeyPress,
        txtProduto.KeyPress,
        txtAlmoxarifado.KeyPress

        ' Numeros returns the key code to keep, and the typed character is replaced by it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        txtValorCusto.KeyPress,
        txtValorTotal.KeyPress

        ' NumerosD is also given the text of the active control, which the plain numeric filter is
        ' not.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txtProduto_Validating(sender As Object, e As EventArgs) Handles txtProduto.Validating
        ' The lookup accepts only products (X_SERVICO = 0), and the total is recalculated only
        ' when a product is found.
        If BuscaNomePesquisaSecundaria(txtProduto.Text, "TBL_MATERIAIS", lblProduto, txtProduto, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 0", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtProduto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            CalculaTotal()
        End If
    End Sub

    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As CancelEventArgs) Handles _
       txtValorCusto.Validating,
       txtValorTotal.Validating

        Dim textBox = CType(sender, TextBox)
        ValidarCampoNumericoFlutuante(textBox)
        CalculaTotal()
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Runs the closing prompt directly; the True argument starts the event args as
            ' cancelled, and MdiFormClosing lets the Yes and No paths dispose the form.
            Dim args = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Me.Evento_FormClosing(Me, args)
        End If
    End Sub

#End Region

#Region "Procedimentos Referentes a Interface (GUI)"

    ''' <summary>
    ''' Images are picked by index from the main form's shared menu image list.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    Private Sub Localizar(ByVal codigoItem As String)

        ' A row is identified by plan, service item and product item number together.
        Dim filtro As String = String.Format(" Select TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.*
                         from TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS
                         where CD_PRATICAGEM_PLANO_MANUTENCAO = {0} and CD_ITEM_SERVICO = {1} and CD_ITEM_PRODUTO = {2}", txtPlano.Text, txtItemServico.Text, codigoItem)

        ' Fills every tagged control of the form, not only the product panel.
        If LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", filtro) Then
            ' The single-element previous snapshot makes the locate step below store a baseline
            ' without writing a change log.
            ReDim Vetor_Dados_Anterior(0)
            ControlarBotoes(LOCALIZAR_REGISTRO)

            BuscaNomePesquisaSecundaria(txtProduto.Text, "TBL_MATERIAIS", lblProduto, txtProduto, "DS_MATERIAL", "CD_MATERIAL", "", True, False)
            BuscaNomePesquisaSecundaria(txtAlmoxarifado.Text, "TBL_MATERIAIS_ALMOXARIFADO", lblAlmoxarifado, txtAlmoxarifado, "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "", True, False)

            ' CD_ID is read with a second query using the same key, with 0 as the fallback.
            codigoIdAtual = retornarValorConsulta(Of Int32)(String.Format("Select CD_ID from TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS where CD_PRATICAGEM_PLANO_MANUTENCAO = {0} and CD_ITEM_SERVICO = {1} and CD_ITEM_PRODUTO = {2}", txtPlano.Text, txtItemServico.Text, codigoItem), 0, False)
        Else
            ' When the item is not found, the product field is cleared before Novo, so Novo's save
            ' prompt, which needs a product, does not appear.
            If txtProduto.Enabled Then
                txtProduto.Focus()
            End If

            txtProduto.Text = ""
            Novo()
        End If

    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' All shortcuts are ignored while Shift is held.
        If Shift = False Then

            Select Case KeyCode

                Case Variaveis.Cd_Cancelar : Call Cancelar()

                Case Variaveis.Cd_Editar : Call Alterar()

                Case Variaveis.Cd_Excluir : Call Excluir()

                Case Variaveis.Cd_InfoTab : Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", "")

                Case Variaveis.Cd_Novo : Call Novo()

                Case Variaveis.Cd_Sair : Call Me.Close()

                Case Variaveis.Cd_Salvar : Call Gravar()

                Case Keys.F5
                    ' F5 opens the search for whichever lookup field has focus.
                    ChamarPesquisasSecundariosDigitacao()

            End Select

        End If
    End Sub

#End Region

#Region "Métodos voltados para negócios"

    ''' <summary>
    ''' Saves only when the save button is enabled and validation passes; otherwise no Return runs
    ''' and the function yields False, which the closing prompt treats as a failed save.
    ''' </summary>
    Private Function Gravar() As Boolean
        If btnSalvar.Enabled = True AndAlso ValidarDadosInformados() Then
            If txtItem.Text = "" Then
                ' A new row gets the highest item number of this plan and service item plus one:
                ' with items up to 4 it becomes 5, and with none, the 0 fallback passed to
                ' ToInteger gives 1.
                txtItem.Text = ToInteger(retornarValorConsulta(Of String)(String.Format("select max(cd_item_produto) from TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS where CD_PRATICAGEM_PLANO_MANUTENCAO = {0} and CD_ITEM_SERVICO = {1}", txtPlano.Text, txtItemServico.Text), "0", False), 0) + 1
            End If

            ' The filter names the row to write using the same three key columns that Localizar
            ' and Excluir use.
            Dim filtro As String = String.Format("CD_ITEM_SERVICO = {0} and CD_PRATICAGEM_PLANO_MANUTENCAO= {1} and CD_ITEM_PRODUTO = {2}", txtItemServico.Text, txtPlano.Text, txtItem.Text)

            If GravarDadosPorTagFiltro(Me.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", filtro, "") Then
                estado = "NORMAL"
                ' Locate mode locks the fields and logs the changes against the snapshot taken at
                ' load time.
                ControlarBotoes(LOCALIZAR_REGISTRO)
                PesquisarDadosGrid()
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Private Sub Alterar()
        ' btnEditar is enabled only in locate mode, so editing starts only from a loaded row.
        If btnEditar.Enabled = True Then
            estado = "EDITANDO"
            ControlarBotoes(ALTERAR_REGISTRO)

            txtQuantidade.Focus()
        End If
    End Sub

    Private Sub Excluir()

        ' In add mode btnExcluir is enabled but txtItem is empty, so the button acts as "cancel
        ' registration" through the Else branch.
        If btnExcluir.Enabled And IsNumeric(txtItem.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            estado = "EXCLUINDO"
            Application.DoEvents()
            If MsgBox(String.Format("Confirma Exclusão do item {0}?", txtItem.Text), vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            ' Loading_Inicia is not matched in this method; its counterpart, Loading_Fim, runs
            ' when Novo puts the form back in add mode.
            Loading_Inicia(False)

            Try
                ' Errors are reported but do not stop the grid refresh and reset below.
                Deleta_Dados("TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", $"CD_PRATICAGEM_PLANO_MANUTENCAO = {txtPlano.Text} and CD_ITEM_SERVICO = {txtItemServico.Text} and CD_ITEM_PRODUTO = {txtItem.Text}")
            Catch ex As Exception
                Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try
            PesquisarDadosGrid()

        Else
            If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
        End If

        ' Every path that gets past the confirmation prompts ends in a clean add mode.
        Novo(False)
    End Sub

    ''' <summary>
    ''' Marks each missing field on the shared error provider, then decides by
    ''' Verifica_ErrorProvider over the whole form, so marks left by earlier field validations also
    ''' block the save.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If Not IsNumeric(txtProduto.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtProduto, "É necessário informar o produto.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtQuantidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtQuantidade, "É necessário informar a quantidade do produto.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' The warehouse is required only while its field is shown, that is, when warehouse control
        ' is on.
        If txtAlmoxarifado.Visible And Not IsNumeric(txtAlmoxarifado.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "É necessário informar o almoxarifado do produto.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' With validarRegistro False the checks are skipped and the form resets straight to add mode.
    ''' </summary>
    Private Sub Novo(Optional ByVal validarRegistro As Boolean = True)
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        estado = "NOVO"
        Application.DoEvents()
        If validarRegistro = True Then
            If btnNovo.Enabled = False Then Exit Sub
            ' Asks to save only in add or alter mode (edit disabled, save enabled) with a product
            ' typed; Yes followed by a failed save aborts the reset, and No discards the entry.
            If btnEditar.Enabled = False Then
                If btnSalvar.Enabled = True Then
                    If txtProduto.Text <> "" Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes AndAlso Not Gravar() Then Exit Sub
                    End If
                End If
            End If
        End If
        ControlarBotoes(ADICIONAR_REGISTRO)
        codigoIdAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
    End Sub

    Private Sub Cancelar()
        ' An existing item is reloaded from the database, discarding edits; an unsaved new entry
        ' is cleared by returning to add mode.
        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            estado = "NOVO"
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the include, delete or alter permissions gets every button and
            ' panel field disabled, except on the alter command, which then changes nothing
            ' because its own permission check fails.
            If (Comando <> ALTERAR_REGISTRO) AndAlso Not _tbPermissoes!X_INCLUIR AndAlso Not _tbPermissoes!X_EXCLUIR AndAlso Not _tbPermissoes!X_ALTERAR Then

                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
                btnCancelar.Enabled = False

                DesabilitarControles(pnlProdutos.Controls, False)

            Else

                Select Case Comando

                    Case ADICIONAR_REGISTRO
                        ' Without include permission the add command leaves the buttons as they
                        ' were.
                        If _tbPermissoes!X_INCLUIR Then
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            ' Delete stays enabled in add mode so it can abandon the entry.
                            btnExcluir.Enabled = True
                            btnNovo.Enabled = False
                            btnSalvar.Enabled = True
                            AtivaCamposEdicao()
                            frm_Principal.ErrorProvider.Clear()
                            Loading_Fim(False)

                            ' Clears the tagged product fields for the new entry after the error
                            ' marks were removed.
                            InicializaCamposPorTag(pnlProdutos.Controls)

                            bar_Menu.Focus()
                        End If

                    Case ALTERAR_REGISTRO
                        ' Unlike add mode, the loaded values are kept for editing.
                        If _tbPermissoes!X_ALTERAR Then
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = True
                            btnSalvar.Enabled = True
                            AtivaCamposEdicao()
                            SetarFocoBarMenu(Me, bar_Menu)
                        End If


                    Case LOCALIZAR_REGISTRO

                        DesabilitarControles(pnlProdutos.Controls, False)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = True
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = True
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()

                        ' The current snapshot is always taken; the change log is written only
                        ' when a previous snapshot with more than one element exists.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", codigoIdAtual, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current values become the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Focus is moved to the menu bar only while this form is the active MDI child.
            If frm_Principal.ActiveMdiChild Is Me Then
                bar_Menu.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub AtivaCamposEdicao()

        ' Enables every panel text box first, and DesativarCamposReadOnly then disables the key
        ' fields again, so the order of these two steps matters.
        For Each controle As TextBox In pnlProdutos.Controls.OfType(Of TextBox)()
            controle.Enabled = True
        Next

        DesativarCamposReadOnly()

        cmbTipoCalculo.Enabled = True

        btnProduto.Enabled = True
        btnAlmoxarifado.Enabled = True

    End Sub

    ''' <summary>
    ''' Plan, service item, service and item number identify the row, and the total is derived by
    ''' CalculaTotal, so none of them are typed.
    ''' </summary>
    Private Sub DesativarCamposReadOnly()
        txtPlano.Enabled = False
        txtItemServico.Enabled = False
        txtServico.Enabled = False
        txtItem.Enabled = False
        txtValorTotal.Enabled = False
    End Sub

    Private Sub LiberarRecursos()
        ' State 1 is ADO's open state; only an open recordset is closed before the reference is
        ' released.
        If _tbPermissoes.State = 1 Then
            _tbPermissoes.Close()
        End If
        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Returns True when the grid has at least one row; after an exception no Return runs and the
    ''' result is False.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Try
            ' The joins add the material description and unit abbreviation to each product row of
            ' the current plan and service item.
            Dim sql As String = String.Format("SELECT CD_ITEM_PRODUTO,TBL_MATERIAIS.CD_MATERIAL, DS_MATERIAL,DS_ABREVIATURA, NR_QUANTIDADE,VL_CUSTO, VL_TOTAL, DS_OBSERVACAO
                                          FROM TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS
                                          JOIN TBL_MATERIAIS ON TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL 
                                          JOIN TBL_MATERIAIS_UNIDADE on TBL_MATERIAIS.CD_UNIDADE = TBL_MATERIAIS_UNIDADE.CD_UNIDADE
                                          WHERE CD_PRATICAGEM_PLANO_MANUTENCAO = {0} and CD_ITEM_SERVICO = {1}", txtPlano.Text, txtItemServico.Text)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim ds As New DataSet
            Dim bs As New BindingSource

            Set_Data_Pesquisa(sql, ds, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", 0L)
            bs = New BindingSource With {
                .DataSource = ds,
                .DataMember = "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS"
            }

            ' The user's saved sort settings are applied to the binding source before it is bound
            ' to the grid.
            Ordenar_Dados_Configuracao_Usuario(bs)

            dgvDetalhamento.DataSource = bs

            frm_Principal.st_Status.Text = "Pronto."

            If bs.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function


#End Region

#Region "Métodos para Mivorio"

    ''' <summary>
    ''' Refreshes stored cost and total of every product of this plan and service item whose cost
    ''' type is 1 (last purchase) or 2 (average cost), using the stock row of the current company
    ''' and branch.
    ''' </summary>
    Private Sub AtualizarValoresCustosProdutos()
        Dim comando As New StringBuilder

        comando.AppendLine("UPDATE PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS")
        comando.AppendLine("SET")
        comando.AppendLine(vbTab & "PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.VL_CUSTO = CASE X_CALCULO_CUSTO")
        ' With type 2, an average cost of 12.50 and a quantity of 4, VL_CUSTO becomes 12.50 and
        ' VL_TOTAL 50.00.
        comando.AppendLine(New String(ControlChars.Tab, 14) & "WHEN 1 THEN TBL_MATERIAIS_ESTOQUE.VL_ULTIMA_COMPRA")
        comando.AppendLine(New String(ControlChars.Tab, 14) & "WHEN 2 THEN TBL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO")
        comando.AppendLine(New String(ControlChars.Tab, 13) & "END,")
        comando.AppendLine(vbTab & "PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.VL_TOTAL = (CASE X_CALCULO_CUSTO")
        comando.AppendLine(New String(ControlChars.Tab, 14) & "WHEN 1 THEN TBL_MATERIAIS_ESTOQUE.VL_ULTIMA_COMPRA")
        comando.AppendLine(New String(ControlChars.Tab, 14) & "WHEN 2 THEN TBL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO")
        comando.AppendLine(New String(ControlChars.Tab, 13) & " END * PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.NR_QUANTIDADE)")
        comando.AppendLine("FROM TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS AS PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS")
        comando.AppendLine("INNER JOIN TBL_MATERIAIS_ESTOQUE")
        comando.AppendLine(vbTab & "ON TBL_MATERIAIS_ESTOQUE.CD_MATERIAL = PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_MATERIAL")
        comando.AppendLine(vbTab & "AND TBL_MATERIAIS_ESTOQUE.CD_MATERIAL = PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_MATERIAL")
        comando.AppendLine($"WHERE CD_PRATICAGEM_PLANO_MANUTENCAO = {txtPlano.Text}")
        comando.AppendLine($"{vbTab}AND PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_ITEM_SERVICO = {txtItemServico.Text}")
        ' Type 0, the informed cost, is left untouched.
        comando.AppendLine(vbTab & "AND X_CALCULO_CUSTO > 0")
        comando.AppendLine($"{vbTab}AND CD_EMPRESA = {Variaveis.Codigo_Empresa}")
        comando.AppendLine($"{vbTab}AND CD_FILIAL = {Variaveis.Codigo_Filial}")

        Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        repositorio.Query(comando.ToString())
    End Sub

    Private Function CalculaTotal()
        If IsNumeric(txtProduto.Text) Then
            ' Index 0 lets the user type the cost; 1 and 2 read it from the stock table and lock
            ' the field.
            Dim tipoCalculo = Me.cmbTipoCalculo.SelectedIndex
            Select Case tipoCalculo
                Case 0 'Informado
                    txtValorCusto.Enabled = True
                Case 1 'Última Compra
                    BuscaNomePesquisaSecundaria(txtProduto.Text, "TBL_MATERIAIS_ESTOQUE", txtValorCusto, txtProduto, "VL_ULTIMA_COMPRA ", "CD_MATERIAL", "", True, False)
                    txtValorCusto.Enabled = False
                Case 2 'Custo Médio
                    BuscaNomePesquisaSecundaria(txtProduto.Text, "TBL_MATERIAIS_ESTOQUE", txtValorCusto, txtProduto, "VL_CUSTO_MEDIO", "CD_MATERIAL", "", True, False)
                    txtValorCusto.Enabled = False
            End Select

            Format(txtValorCusto.Text, "Standard")
            ValidarCampoNumericoFlutuante(txtValorCusto)
        End If

        ' Cost is read as a decimal and quantity as an integer: a cost of 2.5 with quantity 3
        ' gives 7.5, shown as "7,5" once a dot separator is replaced by a comma.
        If txtValorCusto.Text = "" Or txtQuantidade.Text = "" Then
            txtValorTotal.Text = "0,00"
        Else
            Dim parcial = ToDecimal(txtValorCusto.Text, Decimal.Zero)
            Dim quantidade = ToInteger(txtQuantidade.Text, 0)
            Dim total = parcial * quantidade

            txtValorTotal.Text = total.ToString.Replace(".", ",")
        End If
    End Function

    Public Sub ChamarPesquisasSecundariosDigitacao()
        ' Only the product and warehouse fields have a search; with focus elsewhere nothing
        ' happens.
        If txtProduto.Focused Then
            btnProduto.PerformClick()
        ElseIf txtAlmoxarifado.Focused Then
            btnAlmoxarifado.PerformClick()
        End If
    End Sub

#End Region
End Class
