' Lists the maintenance services of one boat's plan that are overdue, coming due or all, lets the
' user tick services and assign employees, and then generates a maintenance order from them.
' Typing a boat code or changing tabs runs SelecionarDadosGrid, which picks a query mode from the
' active tab. PesquisarDadosGrid fills the services grid and then loads the matching products into
' tabelaProdutos with the same WHERE clause, and clicking a service row filters those products.
' Finalizing runs GerarOrdem, then GerarServicosOrdem, which writes the order header, service
' lines, products and employee rows, and finally opens the order form. dtFuncionarios carries
' assigned employees between the employee form and order generation, and every new search clears
' it.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports nMivorio.TabOrder

Public Class frmPraticagemManutencaoOrdemGeracao
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario at load and closed in LiberarRecursos when the form closes.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Products of every listed service, reloaded on each search. CellClick filters it per selected
    ''' service instead of querying again.
    ''' </summary>
    Dim tabelaProdutos As New DataSet
    ''' <summary>
    ''' Employees assigned to services, returned by frmPraticagemManutencaoOrdemFuncionario. It is
    ''' emptied by each new search and after an order is generated, because its rows refer to the
    ''' services listed at that moment.
    ''' </summary>
    Dim dtFuncionarios As New DataTable
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3
    Const VENCIDOS As Byte = 4
    Const VENCER As Byte = 5
    Const TODOS As Byte = 6
#Region "EVENTOS GERAIS DO FORMULARIO E FUNÇÕES PARA DEFINIR TAMANHO COLUNA DO GRID"

    ''' <summary>
    ''' Steps run in order inside one Try, so an exception at any step skips the remaining ones,
    ''' including building the employee table's columns.
    ''' </summary>
    Private Sub frmPraticagemManutencaoOrdemGeracao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim mTab As TabOrderManager = New TabOrderManager(Me)
        Try
            mTab.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, Me.bar_Menu)
            Procedures.Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()
            CriarDataTableFuncionarios()

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' GerarServicosOrdem reads CD_ITEM_SERVICO, CD_ITEM, CD_FUNCIONARIO, the start and end date
    ''' and hour columns, CD_USUARIO and DT_CADASTRO by name when inserting employee rows, so
    ''' renaming these columns breaks order generation.
    ''' </summary>
    Private Sub CriarDataTableFuncionarios()

        dtFuncionarios.Columns.Add("CD_FUNCIONARIO", GetType(Integer))
        dtFuncionarios.Columns.Add("DS_FUNCIONARIO", GetType(String))
        dtFuncionarios.Columns.Add("CD_ITEM", GetType(Integer))
        dtFuncionarios.Columns.Add("DT_INICIO", GetType(Date))
        dtFuncionarios.Columns.Add("HR_INICIO", GetType(DateTime))
        dtFuncionarios.Columns.Add("DT_FIM", GetType(Date))
        dtFuncionarios.Columns.Add("HR_FIM", GetType(DateTime))
        dtFuncionarios.Columns.Add("CD_ITEM_SERVICO", GetType(Integer))
        dtFuncionarios.Columns.Add("CD_USUARIO", GetType(Integer))
        dtFuncionarios.Columns.Add("DT_CADASTRO", GetType(Date))
        dtFuncionarios.Columns.Add("CD_ORDEM", GetType(Integer))
        dtFuncionarios.Columns.Add("CD_USUARIOAT", GetType(Integer))
        dtFuncionarios.Columns.Add("DT_ATUALIZACAO", GetType(Date))

    End Sub

    Private Sub frmPraticagemManutencaoOrdemGeracao_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub

    Private Sub frmPraticagemManutencaoOrdemGeracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

        Enter_Tab(Me, e)

    End Sub

    Private Sub frmPraticagemManutencaoOrdemGeracao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        LiberarRecursos()

    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click

        Procedures.Informacao_Tabelas(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", "")

    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click

        SelecionarDadosGrid()

    End Sub

    ''' <summary>
    ''' Handles the lookup button's mouse click, not a focus event, and sends Tab so focus moves on
    ''' from the button after the click.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnLancha.MouseClick

        SendKeys.Send("{TAB}")

    End Sub

    Private Sub btnFinalizar_Click(sender As Object, e As EventArgs) Handles btnFinalizar.Click

        GerarOrdem()

    End Sub

    ''' <summary>
    ''' The lookup form reports its choice through the global SelecionouRegistroPesquisa and
    ''' Codigo_Pesquisado. The flag is reset at once so a later lookup does not reuse a stale
    ''' selection, then the code fills txtLancha and lblLancha.
    ''' </summary>
    Private Sub btnLancha_Click(sender As Object, e As EventArgs) Handles btnLancha.Click


        Call frmPraticagemLanchas.ChamarFormularioPesquisa()

        If SelecionouRegistroPesquisa Then

            SelecionouRegistroPesquisa = False

            Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_PRATICAGEM_LANCHA", lblLancha, txtLancha, "DS_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", "", True, False)

        End If

    End Sub

    ''' <summary>
    ''' Changing tabs re-runs the search in that tab's mode, which can ask the user to discard
    ''' assigned employees.
    ''' </summary>
    Private Sub tabPrincipal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabPrincipal.SelectedIndexChanged

        SelecionarDadosGrid()

    End Sub

    ''' <summary>
    ''' Each typed character is replaced by whatever Numeros returns for its character code.
    ''' </summary>
    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLancha.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown

        If (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' An empty box only flags the error provider and returns without searching. Otherwise the grid
    ''' is reloaded only when the boat lookup succeeds.
    ''' </summary>
    Private Sub txtLancha_Validating(sender As Object, e As CancelEventArgs) Handles txtLancha.Validating

        If txtLancha.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtLancha, "É necessário informa uma lancha", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtLancha.Text, "TBL_PRATICAGEM_LANCHA", lblLancha, txtLancha, "DS_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", "", True, False) Then

            SelecionarDadosGrid()

        End If

    End Sub

    Private Sub CarregarIconeBotoes()
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Me.btnFinalizar.Image = frm_Principal.img_Menus.Images.Item(11)
        Me.btnPesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
    End Sub

    ''' <summary>
    ''' Any shortcut pressed with Shift held is ignored. F5 opens the boat lookup only while the
    ''' boat box has focus.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, Shift As Boolean)

        If Shift = True Then
            Exit Sub
        End If

        Select Case KeyCode
            Case Cd_InfoTab
                Procedures.Informacao_Tabelas(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", "")

            Case Cd_Pesquisar
                SelecionarDadosGrid()

            Case Cd_Sair
                Me.Close()

            Case Keys.F5
                ChamarPesquisasSecundariosDigitacao()

        End Select

    End Sub

#End Region

#Region "Funçoes Basicas"

    ''' <summary>
    ''' DoEvents lets the status bar repaint before the check runs. The final result depends on
    ''' every error-provider mark on the form, not just the boat box, so an error left on any
    ''' control makes this return False and moves focus to it.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        Dim codigoInformado As Long
        ' NumberStyles.None accepts plain digits only. For example "125" parses, while "-5",
        ' "1.000" and "" fail and flag the boat box.
        If Not Long.TryParse(txtLancha.Text.Trim(), System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, codigoInformado) Then Call Provider_Erro(frm_Principal.ErrorProvider, txtLancha, "É necessário informar a lancha.", ErrorIconAlignment.MiddleLeft)

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            ValidarDadosInformados = False
        Else
            ValidarDadosInformados = True
        End If

    End Function

    ''' <summary>
    ''' State 1 is ADO's open state, so a recordset that never opened is not closed.
    ''' </summary>
    Private Sub LiberarRecursos()

        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing

        Call Procedures.Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' Uses the same parse rules as ValidarDadosInformados but throws on bad text, so call it only
    ''' after validation has passed.
    ''' </summary>
    Private Function CodigoLancha() As Long
        Return Long.Parse(txtLancha.Text.Trim(), System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The discard prompt appears only when services are listed and employees have been assigned.
    ''' Answering No leaves both the grid and the employees unchanged.
    ''' </summary>
    Private Function SelecionarDadosGrid()

        If dgvServicos.Rows.Count > 0 AndAlso dtFuncionarios.Rows.Count > 0 Then
            Dim msg As New StringBuilder
            msg.AppendLine("Ao atualizar a pesquisa será descartados os funcionários cadastrados aos serviços.")
            msg.AppendLine("Deseja continuar?")

            If MsgBox(msg.ToString(),
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2,
                      My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Function

            End If

        End If

        ' One column pair is reused across tabs with different meanings, so its headers are
        ' relabelled after each search. The same value means overdue amount, remaining amount or
        ' plain difference.
        If tabPrincipal.SelectedTab Is tabVencidos Then

            PesquisarDadosGrid(VENCIDOS)
            dgvServicos.Columns("VL_HORIMETRO_VENCER").HeaderText = "Utiliz. Vencida"
            dgvServicos.Columns("NR_DIAS_VENCER").HeaderText = "Dias Vencidos"

        ElseIf tabPrincipal.SelectedTab Is tabAVencer Then

            PesquisarDadosGrid(VENCER)
            dgvServicos.Columns("VL_HORIMETRO_VENCER").HeaderText = "Utiliz. à Vencer"
            dgvServicos.Columns("NR_DIAS_VENCER").HeaderText = "Dias à Vencer"


        ElseIf tabPrincipal.SelectedTab Is tabTodos Then

            PesquisarDadosGrid(TODOS)
            dgvServicos.Columns("VL_HORIMETRO_VENCER").HeaderText = "Utiliz. Dif"
            dgvServicos.Columns("NR_DIAS_VENCER").HeaderText = "Dias Dif"

        End If

    End Function

    ''' <summary>
    ''' Returns True when the query found no rows. It returns False when rows exist, when validation
    ''' fails or when an exception is handled.
    ''' </summary>
    Private Function PesquisarDadosGrid(ByVal modoConsulta As Byte) As Boolean

        If ValidarDadosInformados() = False Then
            Return False
        End If

        Try

            Dim SQL As System.Text.StringBuilder = New System.Text.StringBuilder
            Dim filter As System.Text.StringBuilder = New System.Text.StringBuilder

            ' VL_HORIMETRO_VENCER is the boat's latest hour-meter reading minus the service's due
            ' reading. For example, latest 1250, last service at 1000 and frequency 200 gives 1250
            ' - 1200 = 50. NR_DIAS_VENCER counts days from last execution plus the frequency days
            ' to today. For example, executed 100 days ago with a 90-day frequency gives 10.
            SQL.AppendLine("  SELECT CD_ITEM_SERVICO as CD_ITEM,")
            SQL.AppendLine("         TBL_MATERIAIS.CD_MATERIAL,")
            SQL.AppendLine("         DS_MATERIAL,")
            SQL.AppendLine("         TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO,")
            SQL.AppendLine("         TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.VL_ULTIMO_HORIMETRO,")
            SQL.AppendLine("         FORMAT(TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.DT_ULTIMA_EXECUCAO, 'dd/MM/yyyy') AS DT_ULTIMA_EXECUCAO,")
            SQL.AppendLine("         TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.VL_HORIMETRO_BB_FIM,")
            SQL.AppendLine("         TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.VL_HORIMETRO_BB_FIM - (VL_ULTIMO_HORIMETRO + VL_FREQUENCIA_UTILIZACAO) as VL_HORIMETRO_VENCER,")
            SQL.AppendLine("         DATEDIFF(DAY, DATEADD(DAY,NR_FREQUENCIA_DIAS, DT_ULTIMA_EXECUCAO), GETDATE() )  as NR_DIAS_VENCER")
            SQL.AppendLine("  FROM TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS")
            SQL.AppendLine("  JOIN TBL_PRATICAGEM_PLANO_MANUTENCAO on TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO = TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_PRATICAGEM_PLANO_MANUTENCAO")
            SQL.AppendLine("  JOIN TBL_PRATICAGEM_LANCHA on TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_LANCHA")
            SQL.AppendLine("  JOIN TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_MATERIAL")
            ' Joins only the boat's newest appointment (highest CD_APONTAMENTO). The extra join
            ' condition drops services whose last recorded reading already equals that
            ' appointment's reading.
            SQL.AppendLine("  JOIN TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO on TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.CD_APONTAMENTO = (SELECT MAX(CD_APONTAMENTO)")
            SQL.AppendLine("                                                                                                        FROM TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO")
            SQL.AppendLine("                                                                                                        WHERE CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA) AND")
            SQL.AppendLine("       TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.VL_ULTIMO_HORIMETRO <> TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.VL_HORIMETRO_BB_FIM ")

            ' The WHERE clause is built separately so PesquisarDadosGrid can pass the same text to
            ' the product query.
            filter.AppendLine($" WHERE TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = {CodigoLancha()}")

            ' Coming due means days since last execution, measured to the latest appointment's
            ' DT_FIM, fall in [frequency - anticipation, frequency], or the reading falls in the
            ' matching window. For example, a 90-day frequency with 10 days anticipation accepts
            ' 80 to 90 days. Last reading 1000, frequency 200 and anticipation 20 accept readings
            ' 1180 to 1200.
            If modoConsulta = VENCER Then
                filter.AppendLine(" AND( (DATEDIFF(DAY,DT_ULTIMA_EXECUCAO,TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.DT_FIM ) >= NR_FREQUENCIA_DIAS -  NR_ANTECIPACAO_DIAS ")
                filter.AppendLine(" AND DATEDIFF(DAY,DT_ULTIMA_EXECUCAO,TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.DT_FIM ) <= NR_FREQUENCIA_DIAS )")
                filter.AppendLine(" OR (TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.VL_HORIMETRO_BB_FIM >= (VL_ULTIMO_HORIMETRO + VL_FREQUENCIA_UTILIZACAO - TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.VL_ANTECIPACAO_UTILIZACAO) ")
                filter.AppendLine(" AND TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.VL_HORIMETRO_BB_FIM <= (VL_ULTIMO_HORIMETRO + VL_FREQUENCIA_UTILIZACAO)))")
            ElseIf modoConsulta = VENCIDOS Then
                filter.AppendLine(" AND (DATEDIFF(DAY,DT_ULTIMA_EXECUCAO,TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.DT_FIM ) > NR_FREQUENCIA_DIAS")
                filter.AppendLine(" OR TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.VL_HORIMETRO_BB_FIM > (VL_ULTIMO_HORIMETRO + VL_FREQUENCIA_UTILIZACAO))")
            End If

            SQL.AppendLine(filter.ToString())

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim dtsDados As New DataSet
            Dim objOrigemDados As New BindingSource

            ' The DataMember must match the table name used when filling the dataset, or the
            ' binding finds no rows.
            Set_Data_Pesquisa(SQL.ToString, dtsDados, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", 0)

            objOrigemDados = New BindingSource With {
                                  .DataSource = dtsDados,
                                  .DataMember = "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS"
                               }

            ' The user's saved sort is applied before binding so the grid opens already ordered.
            Ordenar_Dados_Configuracao_Usuario(objOrigemDados)

            dgvServicos.DataSource = objOrigemDados

            ' Assigned employees are dropped because the service rows they belonged to were just
            ' replaced.
            dtFuncionarios.Clear()

            frm_Principal.st_Status.Text = "Pronto."

            ' The product query joins the same tables the filter names, so the filter's column
            ' references resolve there too. It lacks the equal-reading join condition, so it may
            ' also load products of services that the grid does not list.
            Call PesquisarDadosGridProdutos(filter.ToString)

            Return objOrigemDados.Count = 0


        Catch Ex As Exception

            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)

        End Try

    End Function

    Sub ChamarPesquisasSecundariosDigitacao()

        If txtLancha.Focused Then
            btnLancha.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' QTD_ESTOQUE is total entries minus total exits from the kardex view per product line. For
    ''' example, 30 in and 12 out gives 18. The inner join leaves out materials with no kardex rows.
    ''' No value is returned, so callers get False.
    ''' </summary>
    Private Function PesquisarDadosGridProdutos(ByVal filtroPesquisa As String) As Boolean
        Dim sql As String = $"select TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_ITEM_SERVICO,CD_ITEM_PRODUTO as CD_ITEM, TBL_MATERIAIS.CD_MATERIAL,NR_QUANTIDADE as QTD_SOLICITADA, SUM(NR_ENTRADA) - SUM(NR_SAIDA) as QTD_ESTOQUE,TBL_MATERIAIS.DS_MATERIAL
                                     from TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS	
                                     Join TBL_PRATICAGEM_PLANO_MANUTENCAO on TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO = TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_PRATICAGEM_PLANO_MANUTENCAO
                                     Join TBL_PRATICAGEM_LANCHA on TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_LANCHA
                                     join TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS on TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_PRATICAGEM_PLANO_MANUTENCAO = TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_PRATICAGEM_PLANO_MANUTENCAO and
                                                                                      TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_ITEM_SERVICO = TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_ITEM_SERVICO
                                     Join TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_MATERIAL
                                     join TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO on TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.CD_APONTAMENTO = (Select max(CD_APONTAMENTO) 
                                     											                                                          from TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO 
                                     																										  where CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA)
                                     join SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO on SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL
                                       {filtroPesquisa}   
                                     group by TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_ITEM_SERVICO, CD_ITEM_PRODUTO , TBL_MATERIAIS.CD_MATERIAL, TBL_MATERIAIS.CD_MATERIAL, NR_QUANTIDADE,TBL_MATERIAIS.DS_MATERIAL"


        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
        Application.DoEvents()

        ' Cleared first so products from the previous boat or mode do not mix with the new result.
        tabelaProdutos.Clear()

        Set_Data_Pesquisa(sql, tabelaProdutos, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", 0)

        frm_Principal.st_Status.Text = "Pronto."
    End Function

    ''' <summary>
    ''' Any checkbox cell toggles column 0 of the current row. GerarOrdem reads column 0 as the
    ''' selection flag.
    ''' </summary>
    Private Sub dgvServicos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvServicos.CellContentClick
        If TypeOf Me.dgvServicos.CurrentCell Is DataGridViewCheckBoxCell Then

            dgvServicos.CurrentRow.Cells(0).Value = Not dgvServicos.CurrentRow.Cells(0).Value

        End If
    End Sub

    ''' <summary>
    ''' Cell index 1 is taken as the service item code, the same index GerarOrdem reads. A value of
    ''' 7 gives the filter "CD_ITEM_SERVICO = 7". Turning off column generation keeps the product
    ''' grid to its designed columns.
    ''' </summary>
    Private Sub dgvServicos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvServicos.CellClick
        Dim objDadosFiltrados As New BindingSource

        If dgvServicos.SelectedRows.Count > 0 Then
            objDadosFiltrados = New BindingSource With {
                                  .DataSource = tabelaProdutos,
                                  .DataMember = "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS"
                               }
            dgvProdutos.AutoGenerateColumns = False
            objDadosFiltrados.Filter = $"CD_ITEM_SERVICO = {dgvServicos.SelectedRows(0).Cells(1).Value.ToString()}"

            dgvProdutos.DataSource = objDadosFiltrados
        End If
    End Sub

    Private Sub GerarOrdem()


        If Not ValidarDadosInformados() Then
            MsgBox("Informe uma lancha para pode gerar a ordem da mesma!", MsgBoxStyle.Exclamation, Text)
            Exit Sub
        End If


        ' The query is deferred, so each Count and each indexed access below enumerates the grid
        ' rows again.
        Dim itens = From linha As DataGridViewRow In dgvServicos.Rows.Cast(Of Object)()
                    Where linha.Cells(0).Value = True
                    Select linha


        Dim codigoItensSelecionados As String

        ' Reads the current user's X_GERAR_MANUTENCAO flag. A user code of 0 passes this check
        ' even when the flag is False.
        Dim limiteValido = retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_MANUTENCAO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Variaveis.Codigo_Usuario}", False, False)

        If Not limiteValido AndAlso Codigo_Usuario <> 0 Then
            MsgBox($"Usuario não tem permissão para gerar manutenção.{vbNewLine}Impossivel Gerar!", vbExclamation, "Mivorio Empresarial")
        Else
            If itens.Count = 0 Then
                MsgBox("Selecione ao menos um serviço para gerar a ordem!", MsgBoxStyle.Exclamation, Text)
                Exit Sub
            End If

            ' Builds a comma list for an IN clause. For example, items 3, 7 and 12 give "3,7,12".
            ' The string starts as Nothing, which the & operator treats as empty.
            For i As Integer = 0 To itens.Count - 1
                codigoItensSelecionados = codigoItensSelecionados & itens(i).Cells(1).Value.ToString() & If(i = itens.Count - 1, "", ",")
            Next


            Dim cd_Ordem = GerarServicosOrdem(codigoItensSelecionados)

            ' The global lookup variables and frm_Nome tell the order form which order to load.
            ' They are reset once the form has been called.
            If cd_Ordem <> 0 Then
                SelecionouRegistroPesquisa = True
                Codigo_Pesquisado = cd_Ordem
                frm_Nome = "Geracao_ordem"
                Call CentraMDIFilho(frm_Principal, frmPraticagemManutencaoOrdem, 0)
                SelecionouRegistroPesquisa = False
                frm_Nome = ""
            End If
        End If
        ' Runs after both a permission refusal and an attempted generation. After a successful
        ' generation the employee table is already empty, so no discard prompt appears.
        SelecionarDadosGrid()

    End Sub

    ''' <summary>
    ''' One query returns all selected services, and ROW_NUMBER numbers them 1..n by service code as
    ''' the order's item numbers. The header takes plan, reading and instructions from the first row
    ''' only. An empty result makes those field reads throw, which ends in the Catch and returns 0.
    ''' </summary>
    Private Function GerarServicosOrdem(ByVal itensSelecionados As String) As Integer
        Dim rsPesquisa As Recordset = Nothing
        Dim cd_Ordem = 0

        rsPesquisa = New Recordset

        Dim sql As New StringBuilder
        Dim delete As New StringBuilder
        Dim repositorio = New RepositorioBase

        sql.Append(" SELECT ROW_NUMBER() OVER(ORDER BY CD_ITEM_SERVICO ASC) as ITEM,DT_FIM ,CD_ITEM_SERVICO as CD_ITEM, TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO,TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA,TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.VL_HORIMETRO_BB_FIM,TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_MATERIAL,TBL_MATERIAIS.VL_VENDA,TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.DS_INSTRUCOES,TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.CD_APONTAMENTO ")
        sql.Append(" FROM TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS")
        sql.Append(" JOIN TBL_PRATICAGEM_PLANO_MANUTENCAO on TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO = TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_PRATICAGEM_PLANO_MANUTENCAO")
        sql.Append(" JOIN TBL_PRATICAGEM_LANCHA on TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_LANCHA")
        sql.Append(" JOIN TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_MATERIAL")
        sql.Append(" JOIN TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO on TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.CD_APONTAMENTO = (Select max(CD_APONTAMENTO) from TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO  where CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA)")
        Try

            sql.Append($" WHERE TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = {CodigoLancha()} and TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_ITEM_SERVICO in ({itensSelecionados})")

            With rsPesquisa
                .CursorLocation = CursorLocationEnum.adUseClient
                .Open(sql.ToString, CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            End With

            delete.Append("INSERT INTO TBL_PRATICAGEM_MANUTENCAO_ORDEM (CD_STATUS,CD_PRATICAGEM_LANCHA,CD_PRATICAGEM_PLANO_MANUTENCAO                                 ,VL_HORIMETRO                                                                    ,DS_INSTRUCOES                                   ,CD_USUARIO      ,CD_USUARIOAT    ,DT_CADASTRO                   ,DT_ATUALIZACAO, DT_INICIO, HR_INICIO,CD_ENTIDADE,DT_FIM)")
            ' Apostrophes in the instructions are doubled so the text stays inside its SQL
            ' literal. The new order key returned by Inserir becomes the parent key for every
            ' child row below.
            delete.Append($"VALUES                                     (1        ,{CodigoLancha()}    ,{rsPesquisa.Fields("CD_PRATICAGEM_PLANO_MANUTENCAO").Value},{FormatDecimalValue(rsPesquisa.Fields("VL_HORIMETRO_BB_FIM").Value.ToString())},'{Convert.ToString(rsPesquisa.Fields("DS_INSTRUCOES").Value).Replace("'", "''")}',{Codigo_Usuario},{Codigo_Usuario},'{Busca_DataHora_Servidor(4)}','{Busca_DataHora_Servidor(4)}','{Busca_DataHora_Servidor(1)}','{Busca_DataHora_Servidor(3)}',{retornarValorConsulta(Of Long)($"select CD_ENTIDADE from TBL_EMPRESAS where CD_EMPRESA = {Codigo_Empresa}", Codigo_Empresa, False)},'{Busca_DataHora_Servidor(1)}')")
            cd_Ordem = repositorio.Inserir(delete.ToString())


            ' Costs are refreshed before GerarProdutosOrdem copies them, so product lines carry
            ' the updated VL_CUSTO and VL_TOTAL. Each service line has quantity 1, with unit price
            ' and total both set to the material's VL_VENDA.
            While Not rsPesquisa.EOF
                delete.Clear()
                sql.Clear()

                AtualizarValoresCustosProdutos(rsPesquisa.Fields("CD_PRATICAGEM_PLANO_MANUTENCAO").Value, rsPesquisa.Fields("CD_ITEM").Value)

                delete.Append("INSERT INTO TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO (CD_ORDEM     ,CD_ITEM                              ,CD_MATERIAL                                 ,VL_QUANTIDADE,VL_UNITARIO                                                            ,CD_USUARIO      ,CD_USUARIOAT    ,DT_CADASTRO                   ,DT_ATUALIZACAO,VL_TOTAL,CD_ITEM_PLANO)")
                delete.Append($"VALUES                                             ({cd_Ordem},{rsPesquisa.Fields("ITEM").Value},{rsPesquisa.Fields("CD_MATERIAL").Value},1.00         ,{FormatDecimalValue(StringValue(rsPesquisa.Fields("VL_VENDA"), ""))},{Codigo_Usuario},{Codigo_Usuario},'{Busca_DataHora_Servidor(4)}','{Busca_DataHora_Servidor(4)}',{FormatDecimalValue(StringValue(rsPesquisa.Fields("VL_VENDA"), ""))},{rsPesquisa.Fields("CD_ITEM").Value})")

                CnBanco.Execute(delete.ToString())

                GerarProdutosOrdem(cd_Ordem, rsPesquisa.Fields("CD_ITEM").Value)

                ' Moves the plan's last reading and date to the latest appointment's values. That
                ' changes this service's due calculation and, through the equal-reading join
                ' condition, removes it from the next search.
                CnBanco.Execute($"UPDATE TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS SET VL_ULTIMO_HORIMETRO = {FormatDecimalValue(StringValue(rsPesquisa.Fields("VL_HORIMETRO_BB_FIM"), ""))}, DT_ULTIMA_EXECUCAO = '{rsPesquisa.Fields("DT_FIM").Value}' WHERE CD_ITEM_SERVICO = {rsPesquisa.Fields("CD_ITEM").Value} and CD_PRATICAGEM_PLANO_MANUTENCAO = {rsPesquisa.Fields("CD_PRATICAGEM_PLANO_MANUTENCAO").Value}")

                rsPesquisa.MoveNext()
            End While

            ' Both the creation and update columns are filled from DT_CADASTRO, and both user
            ' columns from CD_USUARIO.
            For Each linha As DataRow In dtFuncionarios.Rows
                delete.Clear()
                delete.AppendLine("INSERT INTO TBL_PRATICAGEM_MANUTENCAO_ORDEM_FUNCIONARIO (CD_ORDEM, CD_ITEM_SERVICO, CD_ITEM, CD_FUNCIONARIO, DT_INICIO, HR_INICIO, DT_FIM, HR_FIM, CD_USUARIO, DT_CADASTRO, DT_ATUALIZACAO, CD_USUARIOAT)")
                delete.AppendLine("VALUES")
                delete.AppendLine($"({cd_Ordem}, {linha("CD_ITEM_SERVICO")}, {linha("CD_ITEM")}, {linha("CD_FUNCIONARIO")}, '{linha("DT_INICIO")}', '{linha("HR_INICIO")}', '{linha("DT_FIM")}', '{linha("HR_FIM")}', {linha("CD_USUARIO")}, '{linha("DT_CADASTRO")}', '{linha("DT_CADASTRO")}', {linha("CD_USUARIO")})")

                CnBanco.Execute(delete.ToString())
            Next

            ' Emptied so the search run by GerarOrdem afterwards does not prompt to discard
            ' employees.
            dtFuncionarios.Clear()

            Return cd_Ordem

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO", Nothing)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Copies a service's plan products into the order, numbering them 1..n per service by
    ''' CD_ITEM_PRODUTO. Costs are taken as stored after AtualizarValoresCustosProdutos has run.
    ''' </summary>
    Private Function GerarProdutosOrdem(ByVal codigoOrdem As String, ByVal codigoItemServico As String)
        Dim select_produtos As New StringBuilder
        Dim rsPesquisa As New Recordset
        Dim insert_produtos As New StringBuilder


        select_produtos.Append(" SELECT ROW_NUMBER() OVER(ORDER BY CD_ITEM_PRODUTO ASC) as ITEM,TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.*")
        select_produtos.Append(" FROM TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS")
        select_produtos.Append(" JOIN TBL_PRATICAGEM_PLANO_MANUTENCAO on TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_PLANO_MANUTENCAO = TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_PRATICAGEM_PLANO_MANUTENCAO")
        select_produtos.Append(" JOIN TBL_PRATICAGEM_LANCHA on TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_LANCHA")
        select_produtos.Append(" JOIN TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_MATERIAL")
        select_produtos.Append(" JOIN TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO on TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.CD_APONTAMENTO = (Select max(CD_APONTAMENTO) from TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO  where CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA)")
        select_produtos.Append($" WHERE CD_ITEM_SERVICO = {codigoItemServico} AND TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = {CodigoLancha()} ")

        With rsPesquisa
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(select_produtos.ToString(), CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        End With

        While Not rsPesquisa.EOF
            insert_produtos.Clear()
            ' The warehouse column and its value are added only when CD_ALMOXARIFADO's text is
            ' non-empty. A null converts to "" and leaves the column out of both lists.
            insert_produtos.Append($" INSERT INTO TBL_PRATICAGEM_MANUTENCAO_ORDEM_PRODUTO (CD_ORDEM     ,CD_ITEM_SERVICO                                                  ,CD_ITEM                                             ,CD_MATERIAL                                              ,X_TIPO_CUSTO                                             ,VL_QUANTIDADE                                        ,VL_UNITARIO                                      ,VL_TOTAL                                       {If(rsPesquisa.Fields("CD_ALMOXARIFADO").Value.ToString() <> "", ",CD_ALMOXARIFADO", "")}                                         ,CD_USUARIO      ,CD_USUARIOAT    ,DT_CADASTRO                   ,DT_ATUALIZACAO)")
            insert_produtos.Append($" VALUES                                             ({codigoOrdem},{codigoItemServico},{rsPesquisa.Fields("ITEM").Value},{rsPesquisa.Fields("CD_MATERIAL").Value},{rsPesquisa.Fields("X_CALCULO_CUSTO").Value},{StringValue(rsPesquisa.Fields("NR_QUANTIDADE"), "")},{FormatDecimalValue(StringValue(rsPesquisa.Fields("VL_CUSTO"), ""))},{FormatDecimalValue(StringValue(rsPesquisa.Fields("VL_TOTAL"), ""))} {If(rsPesquisa.Fields("CD_ALMOXARIFADO").Value.ToString() <> "", $",{rsPesquisa.Fields("CD_ALMOXARIFADO").Value}", "")},{Codigo_Usuario},{Codigo_Usuario},'{Busca_DataHora_Servidor(4)}','{Busca_DataHora_Servidor(4)}')")

            CnBanco.Execute(insert_produtos.ToString())

            rsPesquisa.MoveNext()
        End While

    End Function

    ''' <summary>
    ''' Exits when the product grid is empty, and that grid shows only the currently clicked
    ''' service, not necessarily this one. Cost mode 1 takes the last purchase price and mode 2 the
    ''' average cost. The total is cost times quantity, so 12.50 × 4 gives 50.00. Rows with mode 0
    ''' are untouched, and other positive modes get NULL because the CASE has no ELSE.
    ''' </summary>
    Private Sub AtualizarValoresCustosProdutos(ByVal planoManutencao As String, ByVal servico As String)
        If dgvProdutos.Rows.Count = 0 Then Exit Sub

        Dim updateCustos As StringBuilder = New StringBuilder

        updateCustos.AppendLine("UPDATE PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS")
        updateCustos.AppendLine("SET")
        updateCustos.AppendLine("	PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.VL_CUSTO = CASE X_CALCULO_CUSTO")
        updateCustos.AppendLine("														WHEN 1 THEN TBL_MATERIAIS_ESTOQUE.VL_ULTIMA_COMPRA")
        updateCustos.AppendLine("														WHEN 2 THEN TBL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO")
        updateCustos.AppendLine("													END,")
        updateCustos.AppendLine("	PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.VL_TOTAL = (CASE X_CALCULO_CUSTO")
        updateCustos.AppendLine("														WHEN 1 THEN TBL_MATERIAIS_ESTOQUE.VL_ULTIMA_COMPRA")
        updateCustos.AppendLine("														WHEN 2 THEN TBL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO")
        updateCustos.AppendLine("													 END * PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.NR_QUANTIDADE)")
        updateCustos.AppendLine("FROM TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS AS PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS")
        updateCustos.AppendLine("INNER JOIN TBL_MATERIAIS_ESTOQUE")
        updateCustos.AppendLine("	ON TBL_MATERIAIS_ESTOQUE.CD_MATERIAL = PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_MATERIAL")
        updateCustos.AppendLine("	AND TBL_MATERIAIS_ESTOQUE.CD_MATERIAL = PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_MATERIAL")
        updateCustos.AppendLine($"WHERE CD_PRATICAGEM_PLANO_MANUTENCAO = {planoManutencao}")
        updateCustos.AppendLine($"	AND PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS.CD_ITEM_SERVICO = {servico}")
        updateCustos.AppendLine("	AND X_CALCULO_CUSTO > 0")
        ' Stock prices are limited to the current company and branch.
        updateCustos.AppendLine($"	AND CD_EMPRESA = {Codigo_Empresa}")
        updateCustos.AppendLine($"	AND CD_FILIAL = {Codigo_Filial}")

        Dim rs As RepositorioBase = New RepositorioBase()

        rs.Query(updateCustos.ToString())
    End Sub

    ''' <summary>
    ''' The employee form receives the current row's plan, item and material plus the current
    ''' employee table. Its returned table replaces the field, so the edits reach
    ''' GerarServicosOrdem.
    ''' </summary>
    Private Sub dgvServicos_DoubleClick(sender As Object, e As EventArgs) Handles dgvServicos.DoubleClick
        If dgvServicos.Rows.Count = 0 Then Exit Sub

        Dim f As New frmPraticagemManutencaoOrdemFuncionario(dgvServicos.CurrentRow.Cells("CD_PRATICAGEM_PLANO_MANUTENCAO").Value, dgvServicos.CurrentRow.Cells("CD_ITEM").Value, dgvServicos.CurrentRow.Cells("CD_MATERIAL").Value, dtFuncionarios)
        Centra_Detalhamento(f, 0)

        dtFuncionarios = f.ObterDataTableFuncionarios()
    End Sub
#End Region

End Class
