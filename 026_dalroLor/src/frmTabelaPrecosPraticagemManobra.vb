' Windows Forms screen for maintaining the manoeuvre price items of one price table, which is
' identified by the code passed to the constructor. The constructor loads the table header from
' TBL_TABELA_PRECOS, fills the grid with that table's items and puts the item panel in add mode.
' ControlarBotoes moves the form between add, edit and located states by enabling and disabling
' buttons and fields. Novo, Alterar, Excluir, Gravar, Cancelar and the closing handler read that
' button state to decide what is allowed, so the enabled flags of btnSalvar, btnEditar, btnNovo
' and btnExcluir act as the form's mode. Localizar loads a grid item into the fields and Gravar
' writes them back. The permission recordset _tbPermissoes is read by ControlarBotoes and the
' closing handler and closed in LiberarRecursos.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection

Public Class frmTabelaPrecosPraticagemManobra
    ''' <summary>
    ''' Permission row for this user and form, read through its X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' fields; closed and released when the form closes.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Screen snapshots for the change log; both start as one-element arrays, and ControlarBotoes
    ''' only writes a log entry once the previous snapshot has more than one element, so the first
    ''' located record only sets the baseline.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}
    ''' <summary>
    ''' CD_ID of the located item; 0 means no saved item is loaded, which blocks the change history
    ''' button. Set by Localizar and reset by Novo.
    ''' </summary>
    Private codigoIdAtual As Integer = 0

    ''' <summary>
    ''' Command codes that pick the branch in ControlarBotoes.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

#Region "Formulário"

    ''' <summary>
    ''' The table code is placed directly into the query text, so it must be numeric text. If the
    ''' header lookup fails the constructor returns early, leaving the grid empty and the item panel
    ''' not yet in add mode.
    ''' </summary>
    Public Sub New(codigoTabelaPreco As String)
        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Configurações Iniciais do Formulário
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        ' KeyPreview lets the form's KeyDown see shortcut keys before the focused control does.
        Me.KeyPreview = True

        ' Tabulação Automática
        Dim TabOrder As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            TabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            ' Runs before Novo(False) at the end, because ControlarBotoes reads the permission
            ' fields of _tbPermissoes.
            Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, Me.bar_Menu)
            Procedures.Carrega_Configuracoes_Formulario(Me)
            Me.CarregarIconeBotoes()

            ' Blanks the description labels until a valid service or ship type code is looked up.
            Me.lblServico.Text = ""
            Me.lblTipoNavio.Text = ""

            Dim strQuery = $"select CD_FILIAL, CD_TABELA_PRECO , DS_TABELA_PRECO from TBL_TABELA_PRECOS where CD_TABELA_PRECO = {codigoTabelaPreco}"
            ' Fills the header controls in gpxCabecalho by their Tag from the query, including
            ' txtTabela, which every later item query uses as its CD_TABELA_PRECO filter.
            If Not FuncoesPraticagem.LocalizarDadosPorTag(Me.gpxCabecalho.Controls, "TBL_TABELA_PRECOS", strQuery) Then Return

            ' Must follow the header load, since it looks up the branch name from the txtFilial
            ' value that load just set.
            Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(Me.txtFilial.Text, "TBL_EMPRESAS_FILIAIS", Me.lblFilial, Me.txtFilial, "DS_FILIAL",
                                                           "CD_FILIAL", String.Empty, True, False)

            PesquisarDadosGrid()
            ' False skips the btnNovo check and the save prompt, since nothing has been typed yet.
            Novo(False)

        Catch exc As Exception
            Trata_Erros($"{exc.Message}{vbCrLf}Natureza Do Evento: {MethodInfo.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frmTabelaPrecosPraticagemManobra_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shift combinations are ignored inside ExecutarAcaoTeclaAtalho.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmTabelaPrecosPraticagemManobra_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Call Procedures.Enter_Tab(Me, e)
    End Sub

    Private Sub frmTabelaPrecosPraticagemManobra_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Runs only for users with X_Alterar; others close with no prompt. A disabled btnEditar means
    ''' the form is in add or edit state, so the user is asked about saving: Cancel keeps the form
    ''' open, Yes keeps it open if Gravar fails, No clears the error icons. Dispose is called only
    ''' for MdiFormClosing, which is also the reason the Escape handler on the menu bar passes in.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If _tbPermissoes!X_Alterar = True Then
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            If Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            ' Limpar Deteccao Erros
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                ElseIf e.CloseReason = CloseReason.MdiFormClosing Then
                    Me.Dispose()
                End If
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botoes Menu"
    ''' <summary>
    ''' Toolbar buttons call the same routines as the shortcut keys, so the enable checks inside
    ''' those routines apply to both.
    ''' </summary>
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub


#End Region

#Region "Eventos"

    Private Sub btnServico_Click(sender As Object, e As EventArgs) Handles btnServico.Click

        ' Tells the search form which screen called it.
        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

        ' The search form reports its choice through the shared SelecionouRegistroPesquisa flag
        ' and Codigo_Pesquisado. The flag is reset at once so a later search does not read a stale
        ' selection.
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False

            ' busca o nome
            Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_MATERIAIS", Me.lblServico, Me.txtServico, "DS_MATERIAL",
                                                               "CD_MATERIAL", "X_SERVICO = 1", True, False)

            ' An empty message removes any error icon left on the field.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtServico, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    Private Sub btnTipoNavio_Click(sender As Object, e As EventArgs) Handles btnTipoNavio.Click
        ' Same selection pattern as the service search, but frm_Nome is not set here before the
        ' search opens.
        frmPraticagemTipoNavio.ChamarFormularioPesquisa()

        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False

            ' busca o nome
            Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_PRATICAGEM_TIPO_NAVIO", Me.lblTipoNavio, Me.txtTipoNavio, "DS_PRATICAGEM_TIPO_NAVIO",
                                               "CD_PRATICAGEM_TIPO_NAVIO", String.Empty, True, False)

            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtTipoNavio, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        ' The guard avoids reading CurrentRow on an empty grid. CD_ITEM must stay a column of the
        ' grid query for this lookup to work.
        If Me.dgvDetalhamento.RowCount > 0 Then
            Localizar(Me.dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If
    End Sub

    ''' <summary>
    ''' Runs only on MouseClick of the two search buttons, so reaching them by keyboard does not
    ''' send the extra TAB.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnTipoNavio.MouseClick,
        btnServico.MouseClick


        ' tira o foco do botao (apos basta dar o tab como esca, como foco no proximo campo, tirando o foco do botao e assim evitando de alguma forma com que o outro botao (escape)
        ' seja selecionado, estava que se o meu ultimo campo do formulario fosse um botao duplo click, e já estivesse com o outro botao Cancelar com o Foco e apertasse
        '       ESCAPE == > aparecia a tela duas vezes
        System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Verifica se form nao esta novo, se nao estiver novo,
    ''' pega o id do form (codigoIdAtual) e chama o frm_Pesq_logs.
    ''' Faz uma tratativa pra ver se nao esta novo,
    ''' se estiver novo nao deixa chamar log
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        '*** Verificar se form nao esta novo, e se não estiver pode chamar log, se estiver não pode chamar log.
        If Me.codigoIdAtual <> 0 Then
            ' The log search reads the table name and record id from these shared variables.
            Variaveis.frm_Nome = "TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS"
            Variaveis.Codigo_Pesquisado = codigoIdAtual
            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txtServico_Validating(sender As Object, e As System.EventArgs) Handles txtServico.Validating
        ' The EventArgs signature means this handler cannot cancel validation. It only clears the
        ' error when the code is found and leaves any other handling to
        ' BuscaNomePesquisaSecundaria.
        Dim valida As Boolean = FuncoesPraticagem.BuscaNomePesquisaSecundaria(Me.txtServico.Text, "TBL_MATERIAIS", Me.lblServico, Me.txtServico, "DS_MATERIAL",
                                                           "CD_MATERIAL", "X_SERVICO = 1", True, False)

        If valida Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtServico, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    Private Sub txtTipoNavio_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoNavio.Validating
        ' Cancel is never set here, so an invalid ship type does not hold the focus. It is blocked
        ' later by the error check in ValidarDadosInformados.
        Dim valida As Boolean = FuncoesPraticagem.BuscaNomePesquisaSecundaria(Me.txtTipoNavio.Text, "TBL_PRATICAGEM_TIPO_NAVIO", Me.lblTipoNavio, Me.txtTipoNavio, "DS_PRATICAGEM_TIPO_NAVIO",
                                               "CD_PRATICAGEM_TIPO_NAVIO", String.Empty, True, False)

        If valida Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtTipoNavio, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    Private Sub CamposNumerico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtServico.KeyPress,
        txtItem.KeyPress, txtTipoNavio.KeyPress
        ' The character code returned by Funcoes.Numeros replaces the typed key, so the box
        ' receives whatever that function returns for a rejected key.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGRTFinal.KeyPress, txtGRTInicial.KeyPress, txtValor.KeyPress
        ' The text of the active control, which is the box receiving the key, is passed along so
        ' NumerosD can judge the new character against what is already typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txtValor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValor.KeyDown
        ' Gravar returns at once when btnSalvar is disabled, so Enter only saves in add or edit
        ' state.
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub
    Private Sub lbkDescricaoServico_Click(sender As Object, e As EventArgs) Handles lbkDescricaoServico.Click
        ' Opens the service registration form modally; the typed code is not refreshed afterwards.
        Procedures.CentraMDIFilho_Modal(frm_Servicos)
    End Sub
    Private Sub lbkTipoNavio_Click(sender As Object, e As EventArgs) Handles lbkTipoNavio.Click
        Procedures.CentraMDIFilho_Modal(frmPraticagemTipoNavio)
    End Sub
    ''' <summary>
    ''' Verifica criação do campo de gtr final.
    ''' Deve ser maior ou igual ao gtr inicial.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As CancelEventArgs) Handles txtGRTInicial.Validating, txtGRTFinal.Validating, txtValor.Validating
        ' Whichever of the three boxes is validated, the GRT range is checked again afterwards, so
        ' editing txtGRTInicial also sets or clears the error on txtGRTFinal. Empty or non-numeric
        ' text counts as 0: initial 500 with final empty gives 0 < 500 and an error, while 100 and
        ' 100 passes.
        Dim textBox As TextBox = DirectCast(sender, TextBox)
        Call FuncoesPraticagem.ValidarCampoNumericoFlutuante(textBox)

        Dim GRTF As Decimal = Funcoes.ToDecimal(Me.txtGRTFinal.Text, 0D)
        Dim GRTI As Decimal = Funcoes.ToDecimal(Me.txtGRTInicial.Text, 0D)


        If GRTF < GRTI Then
            Provider_Erro(frm_Principal.ErrorProvider, txtGRTFinal, "GRT final deve ser maior que o inicial!", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtGRTFinal, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
#End Region

#Region "KeyDown Menu"
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' CHAMAR EVENTO FORM CLOSING
            Dim abc As New System.Windows.Forms.FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, abc)
        End If
    End Sub
#End Region

#Region "Metodos - Rotinas"
    ''' <summary>
    ''' The indexes point into frm_Principal.img_Menus, so they depend on that list's order, and
    ''' index 96 must exist there.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images(1)
        Me.btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btnNovo.Image = frm_Principal.img_Menus.Images(0)
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    Private Sub Localizar(codigoItem As String)
        ' Inner joins mean an item whose material or ship type row is missing is not found, and
        ' the form falls through to a new record.
        Dim strSQLQuery = $"Select TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.*,TBL_MATERIAIS.DS_MATERIAL,  TBL_PRATICAGEM_TIPO_NAVIO.DS_PRATICAGEM_TIPO_NAVIO
                        from TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS
                        join TBL_MATERIAIS on TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL
                        join TBL_PRATICAGEM_TIPO_NAVIO on TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_TIPO_NAVIO = TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO
                        where CD_ITEM = {codigoItem} and CD_TABELA_PRECO = {txtTabela.Text}"

        ' On success the fields are filled by Tag and the form switches to located state, which
        ' also takes the screen snapshot for the change log.
        If LocalizarDadosPorTag(Me.Controls, "TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS", strSQLQuery) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)

            ' CD_ID is read in a separate query and defaults to 0 when no row is returned.
            codigoIdAtual =
                        Funcoes.retornarValorConsulta(Of Integer)(
                            $"Select CD_ID from TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS where CD_ITEM = {codigoItem} and CD_TABELA_PRECO = {txtTabela.Text}",
                            0, False)
        Else
            If txtServico.Enabled Then txtServico.Focus()
            ' Clearing txtServico before Novo(True) skips Novo's save prompt, which only asks when
            ' txtServico has text.
            Me.txtServico.Text = ""
            Call Novo(True)
        End If
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        'Verifica Tecla Shift
        If Shift = True Then Exit Sub

        ' The Cd_* keys are shared shortcut codes; F5 opens the search for whichever lookup field
        ' has focus.
        Select Case KeyCode
            Case Cd_Cancelar ' --------------------------------------------------------------------------------- > CancelClick
                Cancelar()

            Case Cd_Editar ' ----------------------------------------------------------------------------------- > EditClick
                Alterar()

            Case Cd_Excluir ' ---------------------------------------------------------------------------------- > ExcluirClick
                Excluir()

            Case Cd_InfoTab ' ---------------------------------------------------------------------------------- > InfoTabClick
                Informacao_Tabelas(Me, "TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS", "")

            Case Cd_Novo ' ------------------------------------------------------------------------------------- > NewClick
                Novo(True)

            Case Cd_Sair ' ------------------------------------------------------------------------------------- > SairClick
                Me.Close()

            Case Cd_Salvar ' ----------------------------------------------------------------------------------- > SaveClick
                Gravar()

            Case Keys.F5

                ' ----------------------------------------------------------------------------------- > Pesquisas Secundárias Digitação
                ChamarPesquisasSecundariosDigitacao()
        End Select
    End Sub
    Private Function Gravar() As Boolean
        ' A disabled btnSalvar means located state, so nothing is saved; this also covers the
        ' Enter key in txtValor and the shortcut.
        If btnSalvar.Enabled = False Then Return False

        If Not ValidarDadosInformados() Then Return False

        ' Looks for a row in the same table with the same material, GRT range, flag index, ship
        ' type and value. X_TIPO_BANDEIRA stores the combo's SelectedIndex, which the grid query
        ' reads as 0 NACIONAL and 1 INTERNACIONAL.
        Dim existeItem = Funcoes.retornarValorConsulta(Of String)(
            $"Select CD_ITEM from TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS 
                       where CD_TABELA_PRECO = {txtTabela.Text} and CD_MATERIAL = {txtServico.Text} and VL_GRT_INICIAL = {Funcoes.FormatDecimalValue(txtGRTInicial.Text)}   AND VL_GRT_FINAL =  {Funcoes.FormatDecimalValue(txtGRTFinal.Text)} and  X_TIPO_BANDEIRA = {Me.cmbTipoBandeira.SelectedIndex} and CD_PRATICAGEM_TIPO_NAVIO = {txtTipoNavio.Text} and VL_VALOR = {Funcoes.FormatDecimalValue(Me.txtValor.Text)}", "", False)

        ' A match on the item being edited is allowed: editing item 3 that matches item 3 saves. A
        ' new entry, with txtItem empty, that matches item 5 is rejected.
        If existeItem <> Me.txtItem.Text And existeItem <> "" Then
            MsgBox("Impossível salvar: Já existe um cadastro identico!", MsgBoxStyle.Exclamation)
            Return False
        End If

        Dim strCodigo As String

        ' New items get the table's highest CD_ITEM plus one, counted per table: a maximum of 7
        ' gives 8. If the lookup yields "0", or text ToInteger cannot read, the item becomes 1.
        ' The number is put into txtItem so it is saved by Tag with the other fields.
        If Me.txtItem.Text = "" Then Me.txtItem.Text = CStr(Funcoes.ToInteger(Funcoes.retornarValorConsulta(Of String)($"select max(CD_ITEM) from TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS where CD_TABELA_PRECO = {Me.txtTabela.Text}", "0", False), 0) + 1)


        ' The row to insert or update is identified by item and table together.
        strCodigo = $"CD_ITEM = {Me.txtItem.Text} and CD_TABELA_PRECO = {Me.txtTabela.Text}"


        If GravarDadosPorTagFiltro(Me.Controls, "TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS", strCodigo, "") Then
            ' Returning to located state takes the snapshot that feeds the change log before the
            ' grid is reloaded.
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            Call PesquisarDadosGrid()

            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Alterar()
        ' Editing is only possible from located state, the only state in which btnEditar is
        ' enabled.
        If btnEditar.Enabled = False Then Exit Sub

        Call ControlarBotoes(ALTERAR_REGISTRO)

        Me.txtServico.Focus()
    End Sub

    Private Sub Excluir()
        ' btnExcluir is enabled only in add and edit state, so a stored item is deleted only from
        ' edit state. In located state or with an empty item, this path only asks whether to
        ' discard the entry.
        If btnExcluir.Enabled = True And IsNumeric(txtItem.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If MsgBox(String.Format("Confirma Exclusão do item {0}?", Me.txtItem.Text),
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Paired with Loading_Fim in the add branch of ControlarBotoes, which is reached
            ' through Novo(False) below when the user has X_INCLUIR.
            Call Loading_Inicia(False)
            Try
                Procedures.Deleta_Dados("TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS", $"CD_TABELA_PRECO = {txtTabela.Text} and CD_ITEM = {txtItem.Text}")

            Catch exc As Exception
                Trata_Erros($"{exc.Message}{vbCrLf}Natureza do Evento: {MethodInfo.GetCurrentMethod().Name}", Me.Name, Nothing)
            End Try

            ' The grid is reloaded even when the delete raised an error, so it shows what the
            ' database holds.
            Call PesquisarDadosGrid()
        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        End If

        ' Both paths end in add mode with no save prompt.
        Call Novo(False)
    End Sub

    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' Each failed check only sets an error; passing fields keep any error set earlier, such as
        ' an unknown code flagged by a Validating handler, and those also block the save.
        If Not IsNumeric(txtServico.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtServico, "É necessário informar o serviço.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txtTipoNavio.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtTipoNavio, "É necessário informar o tipo do navio.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(Me.txtGRTInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtGRTInicial, "É necessário informar o GRT Inicial.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(Me.txtGRTFinal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtGRTFinal, "É necessário informar o GRT Final.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(Me.txtValor.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtValor, "É necessário informar o valor.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(Me.txtTipoNavio.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtTipoNavio, "É necessário informar o tipo do navio.", ErrorIconAlignment.MiddleLeft)

        ' The error is cleared only when the final GRT is numeric, so the required-field error
        ' from above is not erased. Final empty and initial 10 gives 0 < 10, which replaces it
        ' with the range message; both empty gives 0 = 0, so the required error stays.
        If Funcoes.ToDecimal(txtGRTFinal.Text, 0D) < Funcoes.ToDecimal(txtGRTInicial.Text, 0D) Then Provider_Erro(frm_Principal.ErrorProvider, txtGRTFinal, "GRT final deve ser maior que o inicial!", ErrorIconAlignment.MiddleLeft) Else If IsNumeric(Me.txtGRTFinal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtGRTFinal, "", ErrorIconAlignment.MiddleLeft)

        frm_Principal.st_Status.Text = "Pronto."

        ' The decision covers every error icon on the form, not only the ones set in this method.
        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Called with False by the constructor and Excluir, which skips the btnNovo check and the save
    ''' prompt.
    ''' </summary>
    Private Sub Novo(Optional validarRegistro As Boolean = True)
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If btnNovo.Enabled = False Then Exit Sub

            ' The prompt appears only in add or edit state with a service typed. No discards the
            ' entry, and a failed save leaves the form as it is.
            If btnEditar.Enabled = False AndAlso btnSalvar.Enabled = True Then
                If Me.txtServico.Text <> "" Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        'Se salvar registro na retorna True impede de alterar
                        If Not Gravar() Then Exit Sub
                    End If
                End If
            End If
        End If

        Call ControlarBotoes(ADICIONAR_REGISTRO)
        ' Reset after the buttons are set, so the change history stays unavailable until an item
        ' is located.
        codigoIdAtual = 0

        frm_Principal.st_Status.Text = "Pronto."
    End Sub

    Private Sub Cancelar()
        'Desfaz Alterações Usuário
        If IsNumeric(txtItem.Text) Then
            Call Localizar(txtItem.Text)
        Else
            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub


    ''' <summary>
    ''' Every branch, including the no-permission block, ends at final, which resets the status
    ''' text. Errors are reported instead of raised.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Sem Permissão
            If Comando <> ALTERAR_REGISTRO AndAlso Not _tbPermissoes!X_INCLUIR AndAlso
                    Not _tbPermissoes!X_EXCLUIR AndAlso Not _tbPermissoes!X_ALTERAR Then
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False

                Call DesabilitarControles(Me.pnlItem.Controls, False)
                GoTo final
            End If

            Select Case Comando
                Case ADICIONAR_REGISTRO
                    ' Without X_INCLUIR the buttons and fields keep their previous state.
                    If Not CBool(_tbPermissoes!X_INCLUIR) Then GoTo final

                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = True

                    ' Resets the item panel fields through their Tag before they are enabled
                    ' again.
                    Call FuncoesPraticagem.InicializaCamposPorTag(Me.pnlItem.Controls)


                    AtivaCamposEdicao()

                    'Limpar Deteccao Erros
                    frm_Principal.ErrorProvider.Clear()

                    'Foco no Campo
                    Me.txtServico.Focus()

                    Call Loading_Fim(False)

                Case ALTERAR_REGISTRO
                    If Not CBool(_tbPermissoes!X_ALTERAR) Then GoTo final

                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnSalvar.Enabled = True

                    Call SetarFocoBarMenu(Me, bar_Menu)
                    AtivaCamposEdicao()

                ' No permission check here, so any user can view a located item.
                Case LOCALIZAR_REGISTRO
                    Call DesabilitarControles(Me.pnlItem.Controls, False)
                    btnCancelar.Enabled = False
                    btnEditar.Enabled = True
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = True
                    btnSalvar.Enabled = False

                    Call SetarFocoBarMenu(Me, bar_Menu)

                    'Limpar Deteccao Erros
                    frm_Principal.ErrorProvider.Clear()

                    ' Snapshot of the screen after the load. When a previous snapshot exists, both
                    ' are passed with codigoIdAtual to Grava_Vetor_Dados_Tela, and the current one
                    ' then becomes the baseline for the next comparison.
                    Vetor_Dados_Atual = CType(Carrega_Vetor_Dados_Tela(Me), String())

                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS", CStr(codigoIdAtual), Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
final:
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros($"{exc.Message}{vbCrLf}Natureza do Evento: {MethodInfo.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub AtivaCamposEdicao()
        ' Enables every text box in the panel; the key fields are disabled again right after.
        For Each controle As TextBox In Me.pnlItem.Controls.OfType(Of TextBox)
            controle.Enabled = True
        Next

        ' Must run after the loop so the item, table and branch boxes stay disabled.
        DesativarCamposReadOnly()

        btnServico.Enabled = True
        btnTipoNavio.Enabled = True
        Me.cmbTipoBandeira.Enabled = True
    End Sub

    Private Sub DesativarCamposReadOnly()
        Me.txtItem.Enabled = False

        Me.txtTabela.Enabled = False
        Me.txtFilial.Enabled = False
    End Sub


#End Region

#Region "Metodos - Procedimentos"
    Private Sub LiberarRecursos()
        ' A State of 1 is ADODB's open state; Close is only called on an open recordset.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()

        _tbPermissoes = Nothing

        ' Runs from FormClosed, after any save prompt in FormClosing has finished.
        Call Procedures.Libera_Form(Me)
    End Sub
    Private Function PesquisarDadosGrid() As Boolean
        Try
            'Select da Query
            Dim strSQLQuery As String =
                    $"Select CD_ITEM,TBL_MATERIAIS.CD_MATERIAL,TBL_MATERIAIS.DS_MATERIAL,VL_GRT_INICIAL,VL_GRT_FINAL,Case X_TIPO_BANDEIRA when 0 then 'NACIONAL' when 1 then 'INTERNACIONAL' end as DS_TIPO_BANDEIRA ,  TBL_PRATICAGEM_TIPO_NAVIO.DS_PRATICAGEM_TIPO_NAVIO, VL_VALOR
                                          from TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS
                                          join TBL_MATERIAIS on TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL
                                          join TBL_PRATICAGEM_TIPO_NAVIO on TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_TIPO_NAVIO = TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO
                                          WHERE CD_TABELA_PRECO = {txtTabela.Text} "

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            'DataSet que Receberá os Dados
            Dim objDataSet As New DataSet
            Dim objBindingSource As New BindingSource

            Procedures.Set_Data_Pesquisa(strSQLQuery, objDataSet, "TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS", 0)

            ' A BindingSource sits between the DataSet and the grid so the user's saved sort can
            ' be applied before binding.
            objBindingSource = New BindingSource With {.DataSource = objDataSet,
                                                       .DataMember = "TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS"}

            Call Procedures.Ordenar_Dados_Configuracao_Usuario(objBindingSource)

            Me.dgvDetalhamento.DataSource = objBindingSource

            frm_Principal.st_Status.Text = "Pronto."

            'Tratamento Caso Nao Traga Registros
            If objBindingSource.Count = 0 Then Return False

            Return True

        Catch exc As Exception
            Trata_Erros($"{exc.Message}{vbCrLf}Natureza do Evento: {MethodInfo.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Function
#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' De acordo com o controle que esta focado no momento, chama o botao de pesquisa
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        ' Pesquisar Dependendo do campo focado

        If Me.txtServico.Focused Then
            ' PerformClick runs the same Click handler as the mouse, including the shared
            ' selection flags.
            btnServico.PerformClick()

        ElseIf Me.txtTipoNavio.Focused Then
            btnTipoNavio.PerformClick()
        End If
    End Sub

#End Region

End Class
