' Edits the list of employees assigned, with start and end dates and times, to one service item of
' a maintenance order, in one of two modes chosen by the constructor. The first constructor reads
' the order header and rows from the database, and Localizar, Gravar, Excluir and
' PesquisarDadosGrid then query, write and delete in TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO.
' The second works on a DataTable handed in by the caller; those same methods then change only
' that table, which ObterDataTableFuncionarios returns. Whether dtFuncionarios is Nothing is the
' switch each such method tests. ControlarBotoes moves the form between add (1), edit (2) and view
' (3) states, gated by the permission recordset. Novo and the closing prompt read the enabled
' state of btnEditar and btnSalvar to tell whether unsaved input exists.
Imports ADODB
Imports System.ComponentModel
Imports System.Text
Public Class frmPraticagemManutencaoOrdemFuncionario

    ''' <summary>
    ''' Permission flags for the current user, filled by Get_Permissao_Usuario in either
    ''' constructor; X_ACESSO, X_INCLUIR, X_ALTERAR and X_EXCLUIR are read by the constructors,
    ''' ControlarBotoes and the closing prompt, so it must be loaded before any of those run, and
    ''' LiberarRecursos closes and releases it.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Set to NOVO, EDITANDO, EXCLUINDO or NORMAL as the form moves between actions; the in-memory
    ''' save path leaves it unchanged.
    ''' </summary>
    Private estado As String
    ''' <summary>
    ''' Set only by the first constructor; when True, Novo, Alterar and Excluir do nothing, so a
    ''' finished order can be viewed but not changed.
    ''' </summary>
    Private ordemFinalizada As Boolean = False
    ''' <summary>
    ''' Caller-supplied employee rows for the second constructor; Nothing under the first, and that
    ''' Nothing test selects database or in-memory behaviour throughout the form.
    ''' </summary>
    Private dtFuncionarios As DataTable
    ''' <summary>
    ''' Binds dtFuncionarios to the grid; a BindingSource over a DataTable goes through its
    ''' DefaultView, so the RowFilter set in FiltrarDataTabeleFuncionarios decides which rows
    ''' appear.
    ''' </summary>
    Private bsFuncionarios As New BindingSource

    ''' <summary>
    ''' Command codes for ControlarBotoes; calls that pass the literal 3 mean LOCALIZAR_REGISTRO,
    ''' the read-only view state.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' Database mode for an existing order: loads the header for the order and service item, fills
    ''' the grid from the database, then opens read-only when ordemFinalizada is True or in add
    ''' state otherwise.
    ''' </summary>
    Public Sub New(codigoOrdem As String, codigoItemServico As String, ordemFinalizada As Boolean)
        ' Chamada necessária ao designer.
        InitializeComponent()
        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        Me.KeyPreview = True

        Dim tabs As New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            tabs.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            ' Permissions are loaded first because ControlarBotoes, reached through Novo below,
            ' reads them.
            Get_Permissao_Usuario(_tbPermissoes, Me)
            ' When this test is true the constructor returns here, so nothing below is loaded.
            If Not _tbPermissoes.Fields("X_ACESSO").Value And
                 Variaveis.Codigo_Usuario Then
                Exit Sub
            End If

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            lblFuncionario.Text = ""

            ' The order and item codes are placed into the SQL text unquoted, so both must be
            ' numeric for the WHERE clause to parse; the joins bring in the lancha, maintenance
            ' plan and material descriptions for the header.
            Dim query = String.Format("SELECT TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_ORDEM,TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA, DS_PRATICAGEM_LANCHA,TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO, DS_PRATICAGEM_PLANO_MANUTENCAO,TBL_MATERIAIS.CD_MATERIAL as CD_SERVICO, DS_MATERIAL as DS_SERVICO,CD_ITEM as CD_ITEM_SERVICO               
                            FROM TBL_PRATICAGEM_MANUTENCAO_ORDEM
                            INNER JOIN TBL_PRATICAGEM_LANCHA ON TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_PRATICAGEM_LANCHA
                            INNER JOIN TBL_PRATICAGEM_PLANO_MANUTENCAO ON TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_PRATICAGEM_PLANO_MANUTENCAO
                            INNER JOIN TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO ON TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ORDEM = TBL_PRATICAGEM_MANUTENCAO_ORDEM.CD_ORDEM
                            INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_MATERIAL
                            WHERE TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ORDEM = {0} and TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_ITEM = {1}", codigoOrdem, codigoItemServico)

            ' The lookup works on the gpxCabecalho controls; when no header row is found the form
            ' is closed.
            If Not FuncoesPraticagem.LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM", query) Then
                Me.Close()
            End If

            ' PesquisarDadosGrid reads txtLancamento and txtItemServico, so it runs after the
            ' header lookup over gpxCabecalho.
            PesquisarDadosGrid()

            ' The parameter shadows the field, hence the Me. qualifier; Novo is skipped for a
            ' finished order so the form opens read-only.
            If ordemFinalizada Then
                ControlarBotoes(3)
                Me.ordemFinalizada = ordemFinalizada
            Else
                Novo(False)
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' In-memory mode: works on the caller's DataTable of employees for a plan's service item, with
    ''' no order in the database; every change made here is written only to that table.
    ''' </summary>
    Public Sub New(codigoPlanoManutencao As String, codigoItemServico As String, codigoServico As String, dtFuncionarios As DataTable)
        ' Chamada necessária ao designer.
        InitializeComponent()
        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        Me.KeyPreview = True

        Dim tabs As New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            tabs.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            If Not _tbPermissoes.Fields("X_ACESSO").Value And
                 Variaveis.Codigo_Usuario Then
                Exit Sub
            End If

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            lblFuncionario.Text = ""

            ' Holding the table makes dtFuncionarios non-Nothing, which routes Localizar, Gravar,
            ' Excluir and ControlarBotoes to their in-memory branches.
            Me.dtFuncionarios = dtFuncionarios

            bsFuncionarios.DataSource = Me.dtFuncionarios
            dgvDetalhamento.DataSource = bsFuncionarios

            ' These columns must exist in the passed table, otherwise Columns.Item throws and the
            ' catch below reports the error with the form only partly set up.
            dgvDetalhamento.Columns.Item("CD_ITEM_SERVICO").Visible = False
            dgvDetalhamento.Columns.Item("CD_USUARIO").Visible = False
            dgvDetalhamento.Columns.Item("DT_CADASTRO").Visible = False
            dgvDetalhamento.Columns.Item("CD_ORDEM").Visible = False
            dgvDetalhamento.Columns.Item("CD_USUARIOAT").Visible = False
            dgvDetalhamento.Columns.Item("DT_ATUALIZACAO").Visible = False

            ' These two boxes feed the row filter, the new-row values and the row lookups, so they
            ' are set before FiltrarDataTabeleFuncionarios.
            txtItemServico.Text = codigoItemServico
            txtServico.Text = codigoServico
            ' lblServico is first set from ObterDescricaoServico and then passed to
            ' BuscaNomePesquisaSecundaria, which looks the service code up again in
            ' TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS restricted to this plan.
            lblServico.Text = ObterDescricaoServico(codigoServico, codigoItemServico, codigoPlanoManutencao)
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(codigoServico, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", lblServico, txtServico, "DS_ENTIDADE", "CD_MATERIAL", $"CD_PRATICAGEM_PLANO_MANUTENCAO = {codigoPlanoManutencao}", True, False)

            ' Restricts the grid and the count in txtQuantidade to rows of this service item; the
            ' table may hold rows of other items.
            FiltrarDataTabeleFuncionarios()

            Novo(False)

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the material description of a service within a maintenance plan and service item;
    ''' the three codes go into the SQL text unquoted, so each must be numeric, and the result is
    ''' whatever the repository returns for that query as a String.
    ''' </summary>
    Private Function ObterDescricaoServico(codigoServico As String, codigoItemServico As String, codigoPlanoManutencao As String) As String
        Dim sqlDescricaoServico As New StringBuilder
        sqlDescricaoServico.AppendLine("SELECT DS_MATERIAL FROM TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS")
        sqlDescricaoServico.AppendLine("JOIN TBL_MATERIAIS")
        sqlDescricaoServico.AppendLine("	ON TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_MATERIAL")
        sqlDescricaoServico.AppendLine($"WHERE TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_MATERIAL = {codigoServico}")
        sqlDescricaoServico.AppendLine($"	AND CD_PRATICAGEM_PLANO_MANUTENCAO = {codigoPlanoManutencao}")
        sqlDescricaoServico.AppendLine($"	AND TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_ITEM_SERVICO = {codigoItemServico}")
        Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase

        Return repositorio.BuscarPorQuery(Of String)(sqlDescricaoServico.ToString)
    End Function

    ''' <summary>
    ''' KeyPreview is set in the constructors, so the form sees keys before the focused control and
    ''' can run the shortcut actions.
    ''' </summary>
    Private Sub frmPraticagemManutencaoOrdemFuncionario_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    ''' <summary>
    ''' Every key press also goes through Enter_Tab, whichever control has focus.
    ''' </summary>
    Private Sub frmPraticagemManutencaoOrdemFuncionario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemManutencaoOrdemFuncionario_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with the alter flag get a prompt; a disabled btnEditar means the form is
            ' in add or edit state (ControlarBotoes 1 or 2) and may hold unsaved input.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btnEditar.Enabled Then
                    ' AbortRetryIgnore (2) plus OkCancel (1) adds up to YesNoCancel (3), which is
                    ' why the cases test Yes, No and Cancel; DefaultButton3 makes Cancel the
                    ' default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                       MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel +
                                       MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        ' Cancel keeps the form open; Yes keeps it open too when Gravar fails.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True

                        Case MsgBoxResult.Yes
                            If Gravar() Then
                                ' Dispose is called only for MdiFormClosing, the reason the Escape
                                ' handler passes, so closing by Escape actually removes the form.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If

                        ' No discards the input and clears any error icons left on the main form's
                        ' ErrorProvider.
                        Case MsgBoxResult.No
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
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    ''' <summary>
    ''' The return value is ignored; Gravar itself refuses when btnSalvar is disabled or validation
    ''' fails.
    ''' </summary>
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
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the shared entity search; the chosen code comes back through
    ''' Variaveis.Codigo_Pesquisado and SelecionouRegistroPesquisa.
    ''' </summary>
    Private Sub btnFuncionario_Click(sender As Object, e As EventArgs) Handles btnFuncionario.Click
        Variaveis.frm_Chamou = "frm_Funcionario"
        Variaveis.frm_Nome = "frm_Funcionario"

        frm_PesqEntidades.Text = "Pesquisa Funcionários"
        Centra_Pesquisa(frm_PesqEntidades, "frmPesqFuncionario", False, False)

        If Variaveis.SelecionouRegistroPesquisa Then
            ' Resetting the flag keeps a later search that ends without a choice from being taken
            ' as a selection.
            Variaveis.SelecionouRegistroPesquisa = False
            ' Only entities with X_FUNCIONARIO = 1 are accepted; the name goes to lblFuncionario.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_ENTIDADES", lblFuncionario, txtFuncionario, "DS_ENTIDADE", "CD_ENTIDADE", "X_FUNCIONARIO = 1", True, False)
            Provider_Erro(frm_Principal.ErrorProvider, txtFuncionario, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Opens the clicked row through Localizar by its CD_ITEM; the RowCount check avoids reading
    ''' CurrentRow on an empty grid.
    ''' </summary>
    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        If dgvDetalhamento.RowCount > 0 Then
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If
    End Sub

    ''' <summary>
    ''' Despite its name this runs on a mouse click; sending TAB moves focus off the search button
    ''' after it is clicked.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnFuncionario.MouseClick
        System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Enter in the last field saves, so a row can be typed and stored without reaching for the
    ''' toolbar.
    ''' </summary>
    Private Sub txtHoraFim_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHoraFim.KeyDown
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub

    ''' <summary>
    ''' Every key typed into these boxes, date and time included, is replaced by what Numeros
    ''' returns for its character code.
    ''' </summary>
    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFuncionario.KeyPress, txtHoraInicio.KeyPress, txtDataInicio.KeyPress, txtHoraFim.KeyPress, txtDataFim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The parameter is plain EventArgs, so this handler never holds focus in the box; it clears
    ''' the error icon only when the lookup succeeds.
    ''' </summary>
    Private Sub txtFuncionario_Validating(sender As Object, e As EventArgs) Handles txtFuncionario.Validating
        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtFuncionario.Text, "TBL_ENTIDADES", lblFuncionario, txtFuncionario, "DS_ENTIDADE", "CD_ENTIDADE", "X_FUNCIONARIO = 1", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtFuncionario, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' A non-empty date that fails validation keeps focus in the box; an empty one is allowed and
    ''' its error icon is cleared.
    ''' </summary>
    Private Sub campoData_Validating(sender As Object, e As CancelEventArgs) Handles txtDataInicio.Validating, txtDataFim.Validating
        If Not String.IsNullOrEmpty(sender.Text.Trim()) Then
            e.Cancel = Not FuncoesPraticagem.ValidarDataTextBox(sender, False)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, sender, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Escape runs the closing prompt directly with a MdiFormClosing reason, so the No path, a
    ''' successful Yes and the no-prompt path all dispose the form; the Cancel flag set on these
    ''' args is never read by the framework.
    ''' </summary>
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            Dim Args As System.Windows.Forms.FormClosingEventArgs = New System.Windows.Forms.FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Me.Evento_FormClosing(Me, Args)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the date handler, an empty time is neither validated nor has its error icon cleared.
    ''' </summary>
    Private Sub CampoHora_Validating(sender As Object, e As CancelEventArgs) Handles txtHoraInicio.Validating, txtHoraFim.Validating
        If Not String.IsNullOrEmpty(CType(sender, TextBox).Text.Trim()) Then
            e.Cancel = Not FuncoesPraticagem.ValidarHoraTextBox(sender)
        End If
    End Sub

    ''' <summary>
    ''' Icons are taken by position from the main form's image list, so reordering that list changes
    ''' the buttons here.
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
    End Sub

    ''' <summary>
    ''' Shows one stored employee row read-only; in database mode a missing row makes the form clear
    ''' the employee field and start a new entry instead.
    ''' </summary>
    Private Sub Localizar(codigoItem As String)
        If Not IsNothing(dtFuncionarios) Then
            ' In this branch the fields come from the held table's row for codigoItem.
            Dim linha = dtFuncionarios.Select($"CD_ITEM = {codigoItem} and CD_ITEM_SERVICO = {txtItemServico.Text}").FirstOrDefault
            txtItem.Text = linha("CD_ITEM").ToString
            txtFuncionario.Text = linha("CD_FUNCIONARIO").ToString
            lblFuncionario.Text = linha("DS_FUNCIONARIO").ToString
            txtDataInicio.Text = linha("DT_INICIO").ToString
            txtHoraInicio.Text = linha("HR_INICIO").ToString
            txtDataFim.Text = linha("DT_FIM").ToString
            txtHoraFim.Text = linha("HR_FIM").ToString

            ' View state after loading, so the user must press Edit before changing the row.
            ControlarBotoes(3)
            Exit Sub
        End If

        ' Keyed by order (txtLancamento), service item and item; DS_ENTIDADE is returned as
        ' DS_FUNCIONARIO, the same name the in-memory branch reads.
        Dim query As String = $"SELECT CD_ITEM, CD_FUNCIONARIO,DS_ENTIDADE as DS_FUNCIONARIO, DT_INICIO, HR_INICIO, DT_FIM,HR_FIM
                        FROM TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO
                        INNER JOIN TBL_ENTIDADES on TBL_ENTIDADES.CD_ENTIDADE = CD_FUNCIONARIO
                        WHERE CD_ORDEM = {txtLancamento.Text} and CD_ITEM_SERVICO = {txtItemServico.Text} and CD_ITEM = {codigoItem}"

        ' When the row is found the form goes to view state and stops here.
        If FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO", query) Then
            ControlarBotoes(3)
            Exit Sub
        End If

        ' Row not found: focus moves to the employee box, and Novo(True) may first offer to save
        ' pending input.
        If txtFuncionario.Enabled Then txtFuncionario.Focus()
        txtFuncionario.Text = ""
        Novo(True)
    End Sub

    ''' <summary>
    ''' Each action fires only without Shift; the Case values come from Variaveis, so the key bound
    ''' to each action is configured outside this form.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        Select Case KeyCode
            Case Variaveis.Cd_Cancelar
                If Not Shift Then
                    Cancelar()
                End If

            Case Variaveis.Cd_Editar
                If Not Shift Then
                    Alterar()
                End If

            Case Variaveis.Cd_Excluir
                If Not Shift Then
                    Excluir()
                End If

            Case Variaveis.Cd_InfoTab
                If Not Shift Then
                    Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO", "")
                End If

            Case Variaveis.Cd_Novo
                If Not Shift Then
                    Novo(True)
                End If

            Case Variaveis.Cd_Sair
                If Not Shift Then
                    Me.Close()
                End If

            Case Variaveis.Cd_Salvar
                If Not Shift Then
                    Gravar()
                End If

            ' F5 opens the lookup for the focused field, as ChamarPesquisasSecundariosDigitacao
            ' decides.
            Case Keys.F5
                If Not Shift Then
                    ChamarPesquisasSecundariosDigitacao()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Saves the current row to the held table or to the database, returning True only when it was
    ''' stored; a disabled save button or failed validation returns False with nothing written.
    ''' </summary>
    Private Function Gravar() As Boolean
        If Not btnSalvar.Enabled OrElse Not ValidarDadosInformados() Then
            Return False
        ElseIf Not IsNothing(dtFuncionarios) Then
            ' A filled txtItem means the row already exists and is updated; an empty one means a
            ' new row.
            If txtItem.Text <> "" Then
                ' Existing rows are found by CD_ITEM and CD_ITEM_SERVICO, and the first match is updated.
                Dim funcionarios = dtFuncionarios.Select($"CD_ITEM={txtItem.Text} and CD_ITEM_SERVICO = {txtItemServico.Text}")
                Dim linha = funcionarios.FirstOrDefault
                ' If the item is no longer in the table, nothing is written and the save reports
                ' failure.
                If linha Is Nothing Then Return False
                linha("CD_FUNCIONARIO") = txtFuncionario.Text
                linha("DS_FUNCIONARIO") = lblFuncionario.Text
                linha("CD_ITEM") = txtItem.Text
                linha("DT_FIM") = txtDataFim.Text
                linha("DT_INICIO") = txtDataInicio.Text
                linha("HR_FIM") = txtHoraFim.Text
                linha("HR_INICIO") = txtHoraInicio.Text
                linha("CD_ITEM_SERVICO") = txtItemServico.Text
            Else
                ' Values go in by position, so the held table's first ten columns must be in this
                ' order. The new item number is the highest item of this service item in the
                ' held table plus one, so items 1 and 3 give item 4.
                Dim novoItem = dtFuncionarios.Select($"CD_ITEM_SERVICO = {txtItemServico.Text}").Select(Function(r) Convert.ToInt32(r("CD_ITEM"))).DefaultIfEmpty(0).Max() + 1
                dtFuncionarios.Rows.Add(txtFuncionario.Text,
                                        lblFuncionario.Text,
                                        novoItem,
                                        txtDataInicio.Text,
                                        txtHoraInicio.Text,
                                        txtDataFim.Text,
                                        txtHoraFim.Text,
                                        txtItemServico.Text,
                                        Variaveis.Codigo_Usuario,
                                        DateTime.Now)
                ' With no rows yet for this service item, DefaultIfEmpty(0) makes the new item 1;
                ' writing it back to txtItem makes the next save update this row instead of adding
                ' another.
                txtItem.Text = novoItem.ToString
                ' Re-applying the filter keeps the new row visible and the count in step.
                FiltrarDataTabeleFuncionarios()
            End If
            ' ControlarBotoes(3) also refreshes txtQuantidade from the filtered view.
            ControlarBotoes(3)
            Return True
        Else
            ' Database mode numbers a new item as the highest CD_ITEM for this order and service
            ' item plus one, so a maximum of 5 gives 6.
            If txtItem.Text = "" Then
                txtItem.Text = ToInteger(retornarValorConsulta(Of String)($"select max(cd_item) from TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO where CD_ORDEM = {txtLancamento.Text} and CD_ITEM_SERVICO = {txtItemServico.Text}", "0", False), 0) + 1
            End If

            ' The filter names the exact row by service item, order and item for
            ' GravarDadosPorTagFiltro.
            Dim filtro As String = $"CD_ITEM_SERVICO = {txtItemServico.Text} and CD_ORDEM = {txtLancamento.Text} and CD_ITEM = {txtItem.Text}"
            If FuncoesPraticagem.GravarDadosPorTagFiltro(Me.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO", filtro, "") Then
                ' After a successful write the form turns read-only and the grid is reloaded from
                ' the database.
                estado = "NORMAL"
                ControlarBotoes(3)
                PesquisarDadosGrid()
                Return True
            End If

            Return False
        End If
    End Function


    ''' <summary>
    ''' Editing needs btnEditar enabled, which only the view state sets, and an unfinished order.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled And Not ordemFinalizada Then
            estado = "EDITANDO"
            ControlarBotoes(2)

            txtQuantidade.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current item only when delete is enabled, an item number exists and the order is
    ''' not finished; otherwise it acts as a discard prompt, since the add state enables btnExcluir
    ''' with txtItem empty.
    ''' </summary>
    Private Sub Excluir()
        If btnExcluir.Enabled And txtItem.Text <> "" And Not ordemFinalizada Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            estado = "EXCLUINDO"
            ' DoEvents lets the status text repaint before the modal confirmation.
            Application.DoEvents()

            If MsgBox($"Confirma Exclusão do item {txtItem.Text}?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The matching Loading_Fim sits in the ADICIONAR_REGISTRO branch of ControlarBotoes,
            ' reached through Novo.
            Loading_Inicia(False)
            Try
                ' In-memory mode only removes the row from the held table and returns without the
                ' database grid reload.
                If Not IsNothing(dtFuncionarios) Then
                    Dim linhaExcluir = dtFuncionarios.Select($"CD_ITEM = {txtItem.Text} and CD_ITEM_SERVICO = {txtItemServico.Text}").FirstOrDefault
                    If linhaExcluir IsNot Nothing Then dtFuncionarios.Rows.Remove(linhaExcluir)
                    Novo(False)
                    Exit Sub
                Else
                    ' Database mode deletes by order, service item and item; on an error it is
                    ' reported and the reload and reset below still run.
                    Deleta_Dados("TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO", $"CD_ORDEM = {txtLancamento.Text} and CD_ITEM_SERVICO = {txtItemServico.Text} and CD_ITEM = {txtItem.Text}")
                End If
            Catch ex As Exception
                Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
            End Try

            PesquisarDadosGrid()
        Else
            ' Yes falls through to Novo(False), which clears the fields.
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Novo(False)
    End Sub

    ''' <summary>
    ''' Beyond the numeric employee check, Verifica_ErrorProvider looks at every error icon on the
    ''' form, so errors left by the date, time or employee Validating handlers also block the save.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If Not IsNumeric(txtFuncionario.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtFuncionario, "É necessário informar o funcionario.", ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Does nothing for a finished order. With validarRegistro True, as from the New button or
    ''' shortcut, it first honours btnNovo and offers to save typed input; with False, as after a
    ''' delete or construction, it resets without asking.
    ''' </summary>
    Private Sub Novo(validarRegistro As Boolean)
        If Not ordemFinalizada Then
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            estado = "NOVO"
            Application.DoEvents()

            If validarRegistro Then
                If Not btnNovo.Enabled Then
                    Exit Sub
                ElseIf Not btnEditar.Enabled AndAlso btnSalvar.Enabled Then
                    If txtFuncionario.Text <> "" AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' A failed save keeps the current input on screen instead of clearing it.
                        If Not Gravar() Then Exit Sub
                    End If
                End If
            End If

            ControlarBotoes(ADICIONAR_REGISTRO)
            frm_Principal.st_Status.Text = "Pronto."
        End If
    End Sub

    ''' <summary>
    ''' An existing item is reloaded from its source, dropping edits; a new, unnumbered entry is
    ''' just cleared.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            estado = "NOVO"
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' Sets button and field states for add (1), edit (2) or view (3), then refreshes the in-memory
    ''' row count.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            Dim temp1 As ICollection
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Except when editing, a user with none of the include, delete and alter flags gets
            ' every button off and the panel's controls disabled.
            If (Comando <> ALTERAR_REGISTRO AndAlso
                    Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso
                    Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso
                    Not _tbPermissoes.Fields("X_ALTERAR").Value) Then

                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
                btnCancelar.Enabled = False
                FuncoesPraticagem.DesabilitarControles(Me.pnlPratico.Controls, False)
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        ' Without the include flag nothing changes and the form keeps its previous
                        ' state.
                        If Not CBool(_tbPermissoes.Fields("X_INCLUIR").Value) Then Exit Select

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = True
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = True

                        temp1 = Me.pnlPratico.Controls
                        FuncoesPraticagem.InicializaCamposPorTag(temp1)
                        AtivaCamposEdicao()

                        ' Clearing txtItem marks the entry as new, which Gravar, Excluir and
                        ' Cancelar rely on.
                        txtItem.Text = ""

                        frm_Principal.ErrorProvider.Clear()

                        lblFuncionario.Text = ""

                        Loading_Fim(False)
                        bar_Menu.Focus()

                    Case ALTERAR_REGISTRO
                        If Not CBool(_tbPermissoes.Fields("X_ALTERAR").Value) Then Exit Select

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = True
                        btnSalvar.Enabled = True

                        AtivaCamposEdicao()
                        FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)

                    ' View state: fields locked, only Edit and New enabled, and error icons
                    ' cleared.
                    Case LOCALIZAR_REGISTRO
                        FuncoesPraticagem.DesabilitarControles(Me.pnlPratico.Controls, False)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = True
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = True
                        btnSalvar.Enabled = False

                        FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If

            ' Focus moves to the menu only when this form is the active MDI child, so a background
            ' form does not take focus.
            If Me Is frm_Principal.ActiveMdiChild Then
                bar_Menu.Focus()
            End If

            ' In-memory mode shows the count of rows visible under the current filter; database
            ' mode sets it in PesquisarDadosGrid.
            If Not IsNothing(dtFuncionarios) Then
                txtQuantidade.Text = dtFuncionarios.DefaultView.Count
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables every text box in the panel and then disables the key and header fields; reversing
    ''' this order would leave those fields editable.
    ''' </summary>
    Private Sub AtivaCamposEdicao()
        For Each textBox As TextBox In Me.pnlPratico.Controls.OfType(Of TextBox)
            textBox.Enabled = True
        Next

        DesativarCamposReadOnly()
        btnFuncionario.Enabled = True
    End Sub

    Private Sub DesativarCamposReadOnly()
        txtPlano.Enabled = False
        txtItemServico.Enabled = False
        txtServico.Enabled = False
        txtItem.Enabled = False
        txtLancha.Enabled = False
    End Sub

    ''' <summary>
    ''' State 1 is ADO's open state; the recordset is closed only when open, then dropped before the
    ''' shared form release.
    ''' </summary>
    Private Sub LiberarRecursos()
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing

        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Reloads the grid for the current order and service item from the database, replacing its
    ''' data source; it returns False with no rows, leaving txtQuantidade unchanged, and also False
    ''' after an error, since the function then ends without a Return.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean
        Try
            ' DT_INICIO and DT_FIM are cast to datetime so the grid receives them as dates.
            Dim sql = $"SELECT CD_ITEM, CD_FUNCIONARIO,DS_ENTIDADE as DS_FUNCIONARIO,cast(DT_INICIO as datetime) as DT_INICIO, HR_INICIO,cast(DT_FIM as datetime) as  DT_FIM , HR_FIM
                                          FROM TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO
                                          INNER JOIN TBL_ENTIDADES on TBL_ENTIDADES.CD_ENTIDADE = CD_FUNCIONARIO
                                          WHERE CD_ORDEM = {txtLancamento.Text} and CD_ITEM_SERVICO = {txtItemServico.Text}"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim Dt = New DataSet
            Dim bs As New BindingSource

            Set_Data_Pesquisa(sql, Dt, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO", 0L)
            bs = New BindingSource With {.DataSource = Dt, .DataMember = "TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO"}
            ' The user's saved sort settings are applied before binding.
            Ordenar_Dados_Configuracao_Usuario(bs)

            Me.dgvDetalhamento.DataSource = bs

            frm_Principal.st_Status.Text = "Pronto."

            If bs.Count = 0 Then
                Return False
            Else
                txtQuantidade.Text = bs.Count
            End If

            Return True
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The filter takes txtItemServico unquoted, so it must be numeric; rows of other service items
    ''' stay in the table but drop out of the view.
    ''' </summary>
    Private Sub FiltrarDataTabeleFuncionarios()
        dtFuncionarios.DefaultView.RowFilter = $"CD_ITEM_SERVICO = {txtItemServico.Text}"
    End Sub

    ''' <summary>
    ''' Public, so it can be triggered from outside; it only acts when the employee box has focus.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        If txtFuncionario.Focused Then
            btnFuncionario.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Returns the held table with all in-memory changes to the caller that supplied it; Nothing in
    ''' database mode.
    ''' </summary>
    Public Function ObterDataTableFuncionarios() As DataTable
        Return dtFuncionarios
    End Function

End Class
