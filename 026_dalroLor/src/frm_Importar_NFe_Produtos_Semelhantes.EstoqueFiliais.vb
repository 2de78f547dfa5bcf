''' <summary>
''' The controls the material search (PesquisarMaterial) fills and the designer lacks: the staged
''' notes grid, the naturezas and stock panels and the stock-by-branch grid, on their own tab.
''' </summary>
Partial Public Class frm_Importar_NFe_Produtos_Semelhantes

    Private ds_Estoque As DataSet

    ''' <summary>
    ''' The tab is created together with the form and joins tab_Principal only when the Load handler
    ''' below runs.
    ''' </summary>
    Friend WithEvents tab_Naturezas_Estoque As New TabPage With {.Name = "tab_Naturezas_Estoque", .Text = "Naturezas / Estoque Filiais"}
    ''' <summary>
    ''' Docked at the top and 80 pixels high, with a single full-row selection, so one staged note
    ''' is current at a time.
    ''' </summary>
    Friend WithEvents dgv_Notas As New DataGridView With {.Name = "dgv_Notas", .Dock = DockStyle.Top, .Height = 80, .ReadOnly = True,
                                                          .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .BackgroundColor = Color.White,
                                                          .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Friend WithEvents grb_Naturezas As New GroupBox With {.Name = "grb_Naturezas", .Text = "Naturezas", .Dock = DockStyle.Fill}
    Friend WithEvents dgv_Naturezas As New DataGridView With {.Name = "dgv_Naturezas", .Dock = DockStyle.Fill, .ReadOnly = True,
                                                              .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .BackgroundColor = Color.White,
                                                              .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    ''' <summary>
    ''' Starts hidden at the bottom, 140 pixels high, holding the branch stock grid.
    ''' </summary>
    Friend WithEvents grb_Estoque As New GroupBox With {.Name = "grb_Estoque", .Text = "Estoque Filiais", .Dock = DockStyle.Bottom, .Height = 140, .Visible = False}
    Friend WithEvents dgwEstoqueFiliais As New DataGridView With {.Name = "dgwEstoqueFiliais", .Dock = DockStyle.Fill, .ReadOnly = True,
                                                                  .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .BackgroundColor = Color.White,
                                                                  .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    ''' <summary>
    ''' Handles Load. The Contains check keeps a second run from adding the tab again or duplicating
    ''' the columns.
    ''' </summary>
    Private Sub Adicionar_Controles_Naturezas_Estoque(sender As Object, e As EventArgs) Handles MyBase.Load
        If tab_Principal.TabPages.Contains(tab_Naturezas_Estoque) Then Exit Sub

        dgv_Notas.Columns.Add("CD_NOTA_COMPRA", "Nota Compra")
        ' DataPropertyName binds the column to the query's CD_NOTA_COMPRA alias. The other columns
        ' of the query are generated when DataSource is set.
        dgv_Notas.Columns("CD_NOTA_COMPRA").DataPropertyName = "CD_NOTA_COMPRA"
        ' These columns have no DataPropertyName, so they are unbound and filled by column name.
        dgwEstoqueFiliais.Columns.Add("CD_FILIAL_ESTOQUE", "Filial")
        dgwEstoqueFiliais.Columns.Add("CD_ERP_FILIAL_ESTOQUE", "Cód. ERP Filial")
        dgwEstoqueFiliais.Columns.Add("NR_ESTOQUE_FILIAL", "Estoque")
        dgwEstoqueFiliais.Columns.Add("VL_PRECO_CUSTO_FILIAL", "Preço Custo")

        ' The Fill control is added first and the edge controls after it. WinForms docks
        ' later-added controls first, so dgv_Notas takes the top, grb_Estoque the bottom, and
        ' grb_Naturezas fills what is left.
        grb_Naturezas.Controls.Add(dgv_Naturezas)
        grb_Estoque.Controls.Add(dgwEstoqueFiliais)
        tab_Naturezas_Estoque.Controls.Add(grb_Naturezas)
        tab_Naturezas_Estoque.Controls.Add(grb_Estoque)
        tab_Naturezas_Estoque.Controls.Add(dgv_Notas)
        tab_Principal.TabPages.Add(tab_Naturezas_Estoque)

        ' The notes staged for import (TMP_NFE_IMPORTAR) whose items this screen links.
        dgv_Notas.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_ID AS CD_NOTA_COMPRA, NR_DOCUMENTO, DS_FORNECEDOR, NR_CHAVE_NFE FROM DBO.TMP_NFE_IMPORTAR WHERE CD_USUARIO = ? ORDER BY CD_ID",
                                                                  CLng(Variaveis.Codigo_Usuario)))
        ' This selects the first note. The cell name exists because of the column added above, and
        ' an empty result leaves no current cell.
        If dgv_Notas.Rows.Count > 0 Then dgv_Notas.CurrentCell = dgv_Notas.Rows(0).Cells("CD_NOTA_COMPRA")
    End Sub

End Class

Namespace Servicos

    ''' <summary>The stock and average cost of materials in each branch, read from the kardex view as the other stock screens do.</summary>
    Public Class EstoqueFiliais

        ''' <summary>
        ''' One kardex query runs per material, and each returns one row per branch. An empty list
        ''' gives status 1 with no materials. An exception sets status 0 with its message, keeping
        ''' the materials already read.
        ''' </summary>
        Public Shared Function ConsultaEstoqueFiliais(ByVal Materiais As List(Of Integer)) As STipo.ConsultaEstoqueFiliaisRetorno
            Dim Retorno As New STipo.ConsultaEstoqueFiliaisRetorno
            Try
                For Each Material In Materiais
                    Dim Consulta As New STipo.MaterialEstoqueFiliais With {.CodigoMaterial = Material}
                    ' Stock is summed per branch: kardex rows of 5 and -2 for material 10 at
                    ' branch 1 give NR_ESTOQUE 3. The cost is the largest VL_CUSTO_MEDIO in
                    ' TBL_MATERIAIS_ESTOQUE for that material and branch.
                    Dim Rs = Executar_Consulta("SELECT K.CD_FILIAL, SUM(K.NR_ESTOQUE) AS NR_ESTOQUE, " &
                                               "(SELECT MAX(E.VL_CUSTO_MEDIO) FROM DBO.TBL_MATERIAIS_ESTOQUE E WHERE E.CD_MATERIAL = K.CD_MATERIAL AND E.CD_FILIAL = K.CD_FILIAL) AS VL_CUSTO_MEDIO " &
                                               "FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX K WHERE K.CD_MATERIAL = ? GROUP BY K.CD_MATERIAL, K.CD_FILIAL ORDER BY K.CD_FILIAL", CLng(Material))
                    Do While Not Rs.EOF
                        ' CodigoErpFilial receives the same CD_FILIAL value as CodigoFilial. A
                        ' NULL stock or cost becomes 0.
                        Consulta.Filiais.Add(New STipo.FilialEstoque With {
                            .CodigoFilial = CInt(Rs.Fields("CD_FILIAL").Value),
                            .CodigoErpFilial = CInt(Rs.Fields("CD_FILIAL").Value),
                            .Estoque = If(IsDBNull(Rs.Fields("NR_ESTOQUE").Value), 0D, CDec(Rs.Fields("NR_ESTOQUE").Value)),
                            .PrecoCusto = If(IsDBNull(Rs.Fields("VL_CUSTO_MEDIO").Value), 0D, CDec(Rs.Fields("VL_CUSTO_MEDIO").Value))})
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                    Retorno.Materiais.Add(Consulta)
                Next
                ' Reached only after every material has been read.
                Retorno.StatusProcessamento.CodigoStatus = 1
            Catch ex As Exception
                Retorno.StatusProcessamento.CodigoStatus = 0
                Retorno.StatusProcessamento.Mensagem = ex.Message
            End Try
            Return Retorno
        End Function

    End Class

End Namespace

Namespace STipo

    ''' <summary>Answer of Servicos.EstoqueFiliais.ConsultaEstoqueFiliais: status 1 when read, the materials with their branches.</summary>
    Public Class ConsultaEstoqueFiliaisRetorno
        ''' <summary>
        ''' Both properties start as new objects, so callers can read the status and the list even
        ''' after a failure.
        ''' </summary>
        Public Property StatusProcessamento As New StatusProcessamento
        Public Property Materiais As New List(Of MaterialEstoqueFiliais)
    End Class

    Public Class StatusProcessamento
        ''' <summary>
        ''' 1 after a full read and 0 after an exception, with Mensagem holding the exception text.
        ''' </summary>
        Public Property CodigoStatus As Integer
        Public Property Mensagem As String
    End Class

    Public Class MaterialEstoqueFiliais
        Public Property CodigoMaterial As Integer
        ''' <summary>
        ''' One entry per branch with kardex rows for the material, ordered by CD_FILIAL.
        ''' </summary>
        Public Property Filiais As New List(Of FilialEstoque)
    End Class

    Public Class FilialEstoque
        Public Property CodigoFilial As Integer
        Public Property CodigoErpFilial As Integer
        Public Property Estoque As Decimal
        Public Property PrecoCusto As Decimal
    End Class

End Namespace
