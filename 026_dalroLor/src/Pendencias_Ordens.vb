' Lists a branch's pending documents in an upper grid, with the items of the current row in a
' lower grid. Subclasses supply the two queries, the code column and how a document opens.
' Pesquisar fills the upper grid, lets Preparar_Tabela reshape it, clears the lower grid and loads
' the items of the current row, and every selection change reloads them. Enter or a double click
' sets Codigo_Pesquisado and frm_Nome before Abrir_Documento runs. A timer repeats the search
' unless a row is ticked, and the purchase-order screen uses those ticks to authorize orders
' through frm_Autoriza_Credito.
Imports System.Reflection

''' <summary>
''' The pending-documents screens that the main screen opens on logon (CentraBusca_Pendencias, by
''' the user's X_EXIBIR_..._PENDENTE flags) and from the menu, and that no file held: the open
''' documents of the branch in a grid, the items of the chosen one below, Enter or a double click
''' opening it in its own screen (frm_Nome "CHAMOU_CADASTRO" with Codigo_Pesquisado, as
''' frm_Busca_Cotacao_Compra_Pendentes does), a refresh button and a timer.
''' </summary>
Public MustInherit Class Pendencias_Ordens
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Refresh As New ToolStripButton With {.Name = "btn_Refresh", .Text = "Atualizar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents dgv_Detalhamento As DataGridView
    ''' <summary>
    ''' The default one-minute interval, in milliseconds, which Load replaces only when the user's
    ''' settings give a positive number of seconds.
    ''' </summary>
    Friend WithEvents time_Pendencias As New Timer With {.Interval = 60000}
    Friend WithEvents st_Pesquisa As New ToolStripStatusLabel With {.Name = "st_Pesquisa", .Text = "Pronto."}
    ''' <summary>
    ''' Kept after construction so a subclass can insert its own buttons, as the purchase-order
    ''' screen does at index 0.
    ''' </summary>
    Protected ReadOnly bar_Menu As ToolStrip

    ''' <summary>
    ''' Column of the upper grid whose value, converted to Long, becomes both the argument of
    ''' Sql_Itens and Codigo_Pesquisado.
    ''' </summary>
    Private ReadOnly Campo_Codigo As String

    Protected Sub New(ByVal Titulo As String, ByVal Campo_Codigo As String, ParamArray Botoes() As ToolStripItem)
        Me.Campo_Codigo = Campo_Codigo
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(900, 520)
        Me.KeyPreview = True
        Dim Divisao As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .SplitterDistance = 300}
        Controls.Add(Divisao)
        dgv_Pesquisa = Grade(Divisao.Panel1, "dgv_Pesquisa")
        dgv_Detalhamento = Grade(Divisao.Panel2, "dgv_Detalhamento")
        Dim Status As New StatusStrip
        Status.Items.Add(st_Pesquisa)
        Controls.Add(Status)
        ' The subclass's buttons come first, followed by Refresh, a separator and Sair, so every
        ' screen ends with the same buttons.
        bar_Menu = Barra_Botoes(Me, Botoes.Concat({btn_Refresh, New ToolStripSeparator, btn_Sair}).ToArray())
    End Sub

    ''' <summary>The query of the pending documents.</summary>
    Protected MustOverride Function Sql_Pendentes() As String

    ''' <summary>The query of the items of a document.</summary>
    Protected MustOverride Function Sql_Itens(ByVal Codigo As Long) As String

    ''' <summary>Opens the document in its screen (Codigo_Pesquisado and frm_Nome already set).</summary>
    Protected MustOverride Sub Abrir_Documento()

    ''' <summary>The seconds between refreshes from the user's settings (0: only the default minute).</summary>
    Protected Overridable ReadOnly Property Campo_Segundos As String
        Get
            ' An empty name makes Load skip reading the settings altogether.
            Return ""
        End Get
    End Property

    ''' <summary>Called after the grid is filled (to add columns such as a tick box).</summary>
    Protected Overridable Sub Preparar_Tabela(ByVal Tabela As DataTable)
    End Sub

    Protected Sub Pesquisar()
        Try
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status label repaint before the query holds the interface.
            Application.DoEvents()
            Dim Ds As New DataSet
            Set_Data_Pesquisa(Sql_Pendentes(), Ds, "PENDENTES")
            Dim Tabela = Ds.Tables("PENDENTES")
            ' Runs before binding so that columns it adds, such as the tick box placed at ordinal
            ' 0, appear in the grid.
            Preparar_Tabela(Tabela)
            dgv_Pesquisa.DataSource = Tabela
            ' Cleared first so an empty result leaves no items of a document that is no longer
            ' listed.
            dgv_Detalhamento.DataSource = Nothing
            If dgv_Pesquisa.RowCount > 0 Then Pesquisar_Itens()
            st_Pesquisa.Text = dgv_Pesquisa.RowCount & " Registro(s) Pendente(s)."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Pesquisar_Itens()
        Try
            ' An empty grid has no current row, so the item grid stays as it was.
            If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
            Dim Ds As New DataSet
            ' A null or non-numeric code makes CLng throw, and the error goes to Trata_Erros with
            ' no items shown.
            Set_Data_Pesquisa(Sql_Itens(CLng(dgv_Pesquisa.CurrentRow.Cells(Campo_Codigo).Value)), Ds, "ITENS")
            dgv_Detalhamento.DataSource = Ds.Tables("ITENS")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
            ' Both shared values must be set before Abrir_Documento runs, because the opened
            ' screen reads them.
            Codigo_Pesquisado = CLng(dgv_Pesquisa.CurrentRow.Cells(Campo_Codigo).Value)
            frm_Nome = "CHAMOU_CADASTRO"
            Abrir_Documento()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Pendencias_Ordens_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If Campo_Segundos <> "" Then
                Dim Ds = Get_Configuracoes_Usuario()
                If Ds.Tables.Count > 0 AndAlso Ds.Tables(0).Rows.Count > 0 AndAlso Ds.Tables(0).Columns.Contains(Campo_Segundos) Then
                    ' Val reads a leading number, so "30" gives 30 and a 30000 ms interval, while
                    ' a blank, zero or non-numeric value gives 0 and keeps the minute.
                    Dim Segundos = Val(Ds.Tables(0).Rows(0)(Campo_Segundos).ToString)
                    If Segundos > 0 Then time_Pendencias.Interval = CInt(Segundos * 1000)
                End If
            End If
            ' Pesquisar catches its own errors, so the timer is still switched on after a failed
            ' search.
            Pesquisar()
            ' Enabled only after the first search, so the first tick comes one interval after the
            ' screen opens.
            time_Pendencias.Enabled = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Pendencias_Ordens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Stops ticks from searching after the screen has closed.
        time_Pendencias.Enabled = False
        frm_Chamou = ""
    End Sub

    Private Sub Pendencias_Ordens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview makes the form see keys before its grids, so Escape closes the screen from
        ' either grid.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Cd_Sair Then Me.Close()
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Pesquisar_Itens()
    End Sub

    Private Sub dgv_Pesquisa_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellDoubleClick
        ' Row index -1 is the header row, so a double click on a column header opens nothing.
        If e.RowIndex >= 0 Then Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled stops the grid from moving to the next row, so the document
            ' opened is the one that was chosen.
            e.Handled = True
            Selecionar()
        End If
    End Sub

    Private Sub time_Pendencias_Tick(sender As Object, e As EventArgs) Handles time_Pendencias.Tick
        ' A refresh would drop the ticks the user is making, so it waits while any row is ticked.
        Dim Tabela = TryCast(dgv_Pesquisa.DataSource, DataTable)
        ' Only the purchase-order table has X_AUTORIZAR, so the production-order screen always
        ' refreshes, and null ticks count as unticked.
        If Tabela IsNot Nothing AndAlso Tabela.Columns.Contains("X_AUTORIZAR") AndAlso
           Tabela.AsEnumerable().Any(Function(r) Not IsDBNull(r("X_AUTORIZAR")) AndAlso CBool(r("X_AUTORIZAR"))) Then Exit Sub
        Pesquisar()
    End Sub

    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class

''' <summary>
''' The purchase orders of the branch awaiting authorization (status 1, no authorizing user): the
''' ticked ones are authorized after frm_Autoriza_Credito accepts a user allowed to authorize
''' purchase orders, which it hands over in Cod_Usuario_Autorizou_Ordem_Compra_Pendente; the order
''' also goes to status 2 when the purchase settings say so (X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA),
''' as frm_Autoriza_Credito does for one order.
''' </summary>
Public Class frm_Busca_Compras_Ordem_Compra_Pendentes
    Inherits Pendencias_Ordens

    Friend WithEvents btn_Autorizar As New ToolStripButton With {.Name = "btn_Autorizar", .Text = "Autorizar"}

    Public Sub New()
        MyBase.New("Ordens de Compra Pendentes de Autorização", "CD_ORDEM_COMPRA")
        ' Index 0 places Autorizar ahead of the base screen's buttons.
        bar_Menu.Items.Insert(0, btn_Autorizar)
        btn_Autorizar.DisplayStyle = ToolStripItemDisplayStyle.Text
        ' The grid is left editable so the tick box can be changed, and Preparar_Tabela makes
        ' every other column read-only.
        dgv_Pesquisa.ReadOnly = False
    End Sub

    Protected Overrides Function Sql_Pendentes() As String
        ' Restricts the view to orders of this branch with status 1 and no authorizing user,
        ' newest code first.
        Return "SELECT * FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA IN (SELECT CD_ORDEM_COMPRA FROM DBO.TBL_COMPRAS_ORDEM_COMPRA " &
               "WHERE (CD_STATUS = 1) AND (CD_USUARIO_AUTORIZOU IS NULL) AND (CD_FILIAL = " & Codigo_Filial & ")) ORDER BY CD_ORDEM_COMPRA DESC"
    End Function

    Protected Overrides Function Sql_Itens(ByVal Codigo As Long) As String
        Return "SELECT * FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = " & Codigo & ") ORDER BY CD_ITEM"
    End Function

    Protected Overrides Sub Abrir_Documento()
        CentraMDIFilho(frm_Principal, frm_Compras_Ordem_Compra, 0)
    End Sub

    Protected Overrides ReadOnly Property Campo_Segundos As String
        Get
            Return "NR_SEGUNDOS_PESQUISA_ORDEMCOMPRA_PENDENTES"
        End Get
    End Property

    Protected Overrides Sub Preparar_Tabela(ByVal Tabela As DataTable)
        ' Each search builds a new DataSet, so the column is added once per table and never
        ' duplicated.
        Dim Coluna = Tabela.Columns.Add("X_AUTORIZAR", GetType(Boolean))
        Coluna.SetOrdinal(0)
        For Each Linha As DataRow In Tabela.Rows
            ' Every row starts as False, so the CBool calls in the tick checks never meet a null.
            Linha("X_AUTORIZAR") = False
        Next
        For Each Outra As DataColumn In Tabela.Columns
            If Outra IsNot Coluna Then Outra.ReadOnly = True
        Next
    End Sub

    Private Sub btn_Autorizar_Click(sender As Object, e As EventArgs) Handles btn_Autorizar.Click
        Try
            ' Commits a tick box that is still being edited, otherwise the last click would be
            ' missing from the table.
            dgv_Pesquisa.EndEdit()
            Dim Tabela = TryCast(dgv_Pesquisa.DataSource, DataTable)
            If Tabela Is Nothing Then Exit Sub
            Dim Marcadas = Tabela.AsEnumerable().Where(Function(r) CBool(r("X_AUTORIZAR"))).Select(Function(r) CLng(r("CD_ORDEM_COMPRA"))).ToList()
            If Marcadas.Count = 0 Then
                MsgBox("Nenhuma Ordem de Compra Selecionada para Autorizar!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Reset before the dialog, so a dialog closed without accepting leaves False and 0 and
            ' nothing is authorized.
            X_Autorizou_Credito = False
            Cod_Usuario_Autorizou_Ordem_Compra_Pendente = 0
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
            frm_Chamou = ""
            ' Both values are needed: acceptance and a non-zero user code.
            If Not X_Autorizou_Credito OrElse Cod_Usuario_Autorizou_Ordem_Compra_Pendente = 0 Then Exit Sub

            Dim Atualiza_Status As Boolean = False
            Dim Ds = Get_Configuracoes_Compras()
            ' A missing table, row or column, or a null value, leaves Atualiza_Status False and
            ' the status unchanged.
            If Ds.Tables.Count > 0 AndAlso Ds.Tables(0).Rows.Count > 0 AndAlso Ds.Tables(0).Columns.Contains("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA") Then
                Atualiza_Status = Not IsDBNull(Ds.Tables(0).Rows(0)("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA")) AndAlso CBool(Ds.Tables(0).Rows(0)("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA"))
            End If

            ' Each order is updated separately, so an error partway through keeps the earlier
            ' updates and skips the refresh.
            For Each Ordem In Marcadas
                st_Pesquisa.Text = "Aguarde... Autorizando Ordem de Compra " & Ordem & "."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_USUARIO_AUTORIZOU = " & Cod_Usuario_Autorizou_Ordem_Compra_Pendente &
                                          ", DT_AUTORIZACAO = GETDATE()" & If(Atualiza_Status, ", CD_STATUS = 2", "") & " WHERE CD_ORDEM_COMPRA = " & Ordem)
            Next
            ' The authorized orders now have a user set, so the refreshed query no longer returns
            ' them.
            Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class

''' <summary>The open production orders of the branch (status 1) with the products they make.</summary>
Public Class frm_Busca_Ordem_Producao_Pendentes
    Inherits Pendencias_Ordens

    Public Sub New()
        ' CD_ENTRADA is the code column, and with no Campo_Segundos override the screen refreshes
        ' every minute.
        MyBase.New("Ordens de Produção Pendentes", "CD_ENTRADA")
    End Sub

    Protected Overrides Function Sql_Pendentes() As String
        ' VL_ORDEM_PRODUCAO is returned as VL_TOTAL, and only status 1 orders of this branch are
        ' listed.
        Return "SELECT CD_EMPRESA, CD_FILIAL, CD_ENTRADA, DT_ENTRADA, DT_ENTREGA, DS_STATUS, CD_CLIENTE, DS_ENTIDADE, VL_ORDEM_PRODUCAO AS VL_TOTAL " &
               "FROM DBO.SEL_ORDEM_PRODUCAO WHERE (CD_ENTRADA IN (SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_STATUS = 1)) AND (CD_FILIAL = " & Codigo_Filial & ") ORDER BY CD_ENTRADA DESC"
    End Function

    Protected Overrides Function Sql_Itens(ByVal Codigo As Long) As String
        ' The produced quantity comes back named NR_QUANTIDADE.
        Return "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_PRODUZIDA AS NR_QUANTIDADE FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & Codigo & ") ORDER BY CD_ITEM"
    End Function

    Protected Overrides Sub Abrir_Documento()
        CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 0)
    End Sub

End Class

''' <summary>What frm_Autoriza_Credito hands to frm_Busca_Compras_Ordem_Compra_Pendentes: the user who authorized the ticked orders.</summary>
Public Module Pendencias_Ordens_Variaveis
    ''' <summary>
    ''' Zeroed by btn_Autorizar_Click before the dialog opens, and read back afterwards as the
    ''' authorizing user's code.
    ''' </summary>
    Public Cod_Usuario_Autorizou_Ordem_Compra_Pendente As Long
End Module
