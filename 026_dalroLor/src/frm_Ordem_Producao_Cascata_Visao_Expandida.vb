' Builds and shows the expanded view in a grid made at run time. CarregarVisaoExpandida reads the
' order code from txt_Codigo, so the caller fills it before calling. Each call rebuilds _tabela:
' for every produced material, Adicionar_Linha adds a row and Adicionar_Componentes walks the
' sheets recursively, carrying the set of materials on the current path. Adicionar_Linha looks up
' the stock of each row on its own and clamps the missing quantity at zero. Formatar_Grade runs
' after the table is bound, to set titles, number formats and the red rows. Atualizar repeats the
' whole load.
Imports System.Reflection
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Materiais

''' <summary>
''' The expanded view of a cascade production order (opened from frm_Ordem_Producao_Cascata when the
''' quantities fall short): every material the order produces and, level by level, the components of
''' their technical sheets, each with the quantity it needs for the order (the sheet's quantity per
''' unit times its parent's quantity), the quantity available in stock at the branch and what is
''' missing. The rows whose stock falls short are shown in red.
''' </summary>
Public Class frm_Ordem_Producao_Cascata_Visao_Expandida
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Atualizar As New ToolStripButton With {.Name = "btn_Atualizar", .Text = "Atualizar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    ''' <summary>
    ''' Read-only on screen. The order code is filled in by code, and CarregarVisaoExpandida reads
    ''' it from here.
    ''' </summary>
    Friend WithEvents txt_Codigo As New TextBox With {.Name = "txt_Codigo", .Width = 90, .ReadOnly = True}
    Friend WithEvents lbl_Status As New Label With {.Name = "lbl_Status", .AutoSize = True}
    Friend WithEvents dgv_Itens As DataGridView

    ''' <summary>
    ''' Both services are built once, when the form is created, with the user, branch and company
    ''' codes current at that moment.
    ''' </summary>
    Private ReadOnly _ordemProducaoServico As New OrdemProducaoServico(CInt(Codigo_Usuario), CInt(Codigo_Filial), CInt(Codigo_Empresa), RepositorioBaseEmpresarial.ObterInstancia)
    Private ReadOnly _repositorioMaterial As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' Replaced by a new table on each load, so Atualizar never keeps rows from an earlier load.
    ''' </summary>
    Private _tabela As DataTable

    Public Sub New()
        Me.Name = "frm_Ordem_Producao_Cascata_Visao_Expandida"
        Me.Text = "Ordem de Produção em Cascata - Visão Expandida"
        Me.ClientSize = New Size(1000, 600)
        ' KeyPreview lets the form's KeyDown see the exit key even while the grid has focus.
        Me.KeyPreview = True
        dgv_Itens = Grade(Me, "dgv_Itens")
        Dim Campos = Painel_Campos(Me, 40)
        Linha_Tela(Campos, "Ordem de Produção", txt_Codigo, lbl_Status)
        Barra_Botoes(Me, btn_Atualizar, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>Fills the grid for the order in txt_Codigo; an order with nothing to produce leaves it empty.</summary>
    Public Sub CarregarVisaoExpandida()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Visão Expandida."
            Application.DoEvents()

            _tabela = New DataTable("ITENS")
            _tabela.Columns.Add("NR_NIVEL", GetType(Integer))
            _tabela.Columns.Add("CD_MATERIAL_SUPERIOR", GetType(String))
            _tabela.Columns.Add("CD_MATERIAL", GetType(Integer))
            _tabela.Columns.Add("DS_MATERIAL", GetType(String))
            _tabela.Columns.Add("NR_QUANTIDADE_NECESSARIA", GetType(Decimal))
            _tabela.Columns.Add("NR_ESTOQUE_DISPONIVEL", GetType(Decimal))
            _tabela.Columns.Add("NR_QUANTIDADE_FALTANTE", GetType(Decimal))

            lbl_Status.Text = ""
            If IsNumeric(txt_Codigo.Text) Then
                Dim Produzidos As List(Of MaterialProduzidoOrdemProducao) = _ordemProducaoServico.BuscarMaterialProduzido(CInt(txt_Codigo.Text))
                For Each Produzido In Produzidos
                    Adicionar_Linha(0, "", Produzido.CodigoMaterial, Produzido.DescricaoMaterial, Produzido.QuantidadeProduzida)
                    ' The path starts with the produced material itself. A sheet that lists its
                    ' own product therefore shows that row once and goes no deeper.
                    Adicionar_Componentes(1, Produzido.CodigoMaterial, Produzido.QuantidadeProduzida, New HashSet(Of Integer) From {Produzido.CodigoMaterial})
                Next
                ' An order code that is not numeric skips this message, and the grid still ends up
                ' with an empty table.
                If Produzidos.Count = 0 Then lbl_Status.Text = "Nenhum Produto a Produzir nesta Ordem de Produção."
            End If

            dgv_Itens.DataSource = _tabela
            Formatar_Grade()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The components of CodigoSuperior's sheet for Quantidade of it, and theirs below; a component already above stops the walk (a looping sheet).</summary>
    Private Sub Adicionar_Componentes(ByVal Nivel As Integer, ByVal CodigoSuperior As Integer, ByVal Quantidade As Decimal, ByVal Acima As HashSet(Of Integer))
        For Each Componente As Mivorio.Empresarial.BD.Tabelas.Materiais.MateriaisFichaTecnica In _ordemProducaoServico.BuscarMateriasFichaTecnica(CodigoSuperior)
            Dim Filho As Integer = Componente.CodigoMaterialFichaTecnica
            ' Quantities multiply down the levels. For example, 2.5 per unit under a parent
            ' needing 4 gives 10, and 3 per unit under that gives 30.
            Dim Necessaria As Decimal = Componente.NumeroQuantidade * Quantidade
            Dim Material = _ordemProducaoServico.BuscarMaterial(Filho)
            Adicionar_Linha(Nivel, CStr(CodigoSuperior), Filho, If(Material Is Nothing, "", Material.Descricao), Necessaria)
            ' Add is False when the material is already on the current path. Its row is still
            ' added, but its components are not, which ends a loop after one repeat. Removing it
            ' afterwards lets the same material expand again in a sibling branch.
            If Acima.Add(Filho) Then
                Adicionar_Componentes(Nivel + 1, Filho, Necessaria, Acima)
                Acima.Remove(Filho)
            End If
        Next
    End Sub

    Private Sub Adicionar_Linha(ByVal Nivel As Integer, ByVal CodigoSuperior As String, ByVal CodigoMaterial As Integer, ByVal Descricao As String, ByVal Necessaria As Decimal)
        ' Stock is looked up for each row on its own. A material that appears in several branches
        ' is compared each time against the full stock, not against what remains.
        Dim Disponivel As Decimal = _repositorioMaterial.BuscarQuantidadeDisponivel(CodigoMaterial, CInt(Codigo_Empresa), CInt(Codigo_Filial))
        ' The description is indented four spaces per level. The missing quantity never goes below
        ' zero: needing 10 with 12 in stock gives 0, and with 7 in stock gives 3.
        _tabela.Rows.Add(Nivel, CodigoSuperior, CodigoMaterial, New String(" "c, Nivel * 4) & Descricao, Necessaria, Disponivel, Math.Max(0D, Necessaria - Disponivel))
    End Sub

    Private Sub Formatar_Grade()
        Dim Titulos As New Dictionary(Of String, String) From {
            {"NR_NIVEL", "Nível"}, {"CD_MATERIAL_SUPERIOR", "Cód. Superior"}, {"CD_MATERIAL", "Cód."}, {"DS_MATERIAL", "Material"},
            {"NR_QUANTIDADE_NECESSARIA", "Qtde. Necessária"}, {"NR_ESTOQUE_DISPONIVEL", "Estoque Disponível"}, {"NR_QUANTIDADE_FALTANTE", "Qtde. Faltante"}}
        For Each Coluna As DataGridViewColumn In dgv_Itens.Columns
            If Titulos.ContainsKey(Coluna.Name) Then Coluna.HeaderText = Titulos(Coluna.Name)
            ' Covers the three quantity columns: needed, missing and available stock, each shown
            ' with four decimals and right-aligned.
            If Coluna.Name.StartsWith("NR_QUANTIDADE") OrElse Coluna.Name = "NR_ESTOQUE_DISPONIVEL" Then
                Coluna.DefaultCellStyle.Format = "N4"
                Coluna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next
        dgv_Itens.Columns("DS_MATERIAL").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' Rows are colored after binding, so the color has to be set again on every load. Rows
        ' with nothing missing keep the default color.
        For Each Linha_Grade As DataGridViewRow In dgv_Itens.Rows
            If CDec(Linha_Grade.Cells("NR_QUANTIDADE_FALTANTE").Value) > 0 Then Linha_Grade.DefaultCellStyle.ForeColor = Color.Red
        Next
    End Sub

    Private Sub btn_Atualizar_Click(sender As Object, e As EventArgs) Handles btn_Atualizar.Click
        CarregarVisaoExpandida()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

    Private Sub frm_Ordem_Producao_Cascata_Visao_Expandida_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The exit key closes the form only when Shift is not held.
        If e.KeyCode = Cd_Sair AndAlso Not e.Shift Then Close()
    End Sub

End Class
