' Adjusts sale prices of the materials a production order produced. Listar reads the products of
' the order typed in txt_Codigo with their unit cost and current price, then adds two text
' columns: the computed markup and a hidden X_EDITOU flag. Editing either the price or the markup
' recomputes the other in CellEndEdit and sets the flag to "1". Gravar writes only flagged rows to
' TBL_MATERIAIS and resets their flag. _calculando keeps the cell writes made during a
' recomputation from starting another one.
Imports System.Reflection

''' <summary>
''' The markup upkeep of a production order (the counterpart of frm_Compras_Manutencao_Markup for
''' what an order produced): the products of the order (TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO) with
''' their unit consumption cost and the material's sale price (TBL_MATERIAIS). Changing the markup
''' gives the sale price (cost plus the markup percentage) and changing the price gives the markup;
''' Gravar stores the sale prices of the rows changed, marked as edited by the markup upkeep.
''' </summary>
Public Class frm_Ordem_Producao_Manutencao_Markup
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Pesquisar"}
    Friend WithEvents btn_Gravar As New ToolStripButton With {.Name = "btn_Gravar", .Text = "Gravar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Codigo As New TextBox With {.Name = "txt_Codigo", .Width = 90}
    ''' <summary>
    ''' Created by Grade in the constructor; columns come from the DataTable bound in Listar.
    ''' </summary>
    Friend WithEvents dgv_Pesquisa As DataGridView

    ''' <summary>
    ''' True only while CellEndEdit is writing cells. It is reset in Finally even when an error
    ''' occurs.
    ''' </summary>
    Private _calculando As Boolean

    Public Sub New()
        Me.Name = "frm_Ordem_Producao_Manutencao_Markup"
        Me.Text = "Manutenção de Markup - Ordem de Produção"
        Me.ClientSize = New Size(1000, 550)
        ' KeyPreview lets the form's KeyDown see the exit key before the focused control does.
        Me.KeyPreview = True
        dgv_Pesquisa = Grade(Me, "dgv_Pesquisa")
        ' The grid is editable as a whole here. Listar then makes every column read-only except
        ' VL_VENDA and PR_MARKUP.
        dgv_Pesquisa.ReadOnly = False
        dgv_Pesquisa.SelectionMode = DataGridViewSelectionMode.CellSelect
        Dim Campos = Painel_Campos(Me, 40)
        Linha_Tela(Campos, "Ordem de Produção", txt_Codigo)
        Barra_Botoes(Me, btn_Pesquisar, btn_Gravar, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The products of the order in txt_Codigo with their cost, sale price and markup.</summary>
    Private Sub Listar()
        Try
            ' The grid is cleared before the code check, so a non-numeric code leaves it empty
            ' instead of showing the previous order.
            dgv_Pesquisa.DataSource = Nothing
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos da Ordem de Produção."
            Application.DoEvents()

            ' ISNULL turns missing cost and price into 0, so the CDbl calls below never see NULL.
            ' The inner join leaves out products whose material is not in TBL_MATERIAIS.
            Dim Tabela = Tabela_Recordset(Executar_Consulta("SELECT P.CD_ITEM, P.CD_MATERIAL, P.DS_MATERIAL, P.NR_QUANTIDADE_PRODUZIDA, " &
                                                            "ISNULL(P.VL_UNITARIO_CUSTO_CONSUMO, 0) AS VL_UNITARIO_CUSTO_CONSUMO, ISNULL(M.VL_VENDA, 0) AS VL_VENDA " &
                                                            "FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO P INNER JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = P.CD_MATERIAL " &
                                                            "WHERE P.CD_ENTRADA = ? ORDER BY P.CD_ITEM", CLng(txt_Codigo.Text)))
            ' Both added columns are untyped, so they hold text. The markup is stored already
            ' formatted with two decimals.
            Tabela.Columns.Add("PR_MARKUP")
            Tabela.Columns.Add("X_EDITOU")
            For Each Linha As DataRow In Tabela.Rows
                ' Cost 10 and price 13 give (13/10 - 1) * 100 = 30, stored as "30.00". A cost of 0
                ' gives "0.00".
                Linha("PR_MARKUP") = Format(Markup(CDbl(Linha("VL_UNITARIO_CUSTO_CONSUMO")), CDbl(Linha("VL_VENDA"))), "0.00")
                Linha("X_EDITOU") = "0"
            Next

            dgv_Pesquisa.DataSource = Tabela
            Dim Titulos As New Dictionary(Of String, String) From {
                {"CD_ITEM", "Item"}, {"CD_MATERIAL", "Cód."}, {"DS_MATERIAL", "Material"}, {"NR_QUANTIDADE_PRODUZIDA", "Qtde. Produzida"},
                {"VL_UNITARIO_CUSTO_CONSUMO", "Custo Unitário"}, {"VL_VENDA", "Valor Venda"}, {"PR_MARKUP", "% Markup"}}
            For Each Coluna As DataGridViewColumn In dgv_Pesquisa.Columns
                If Titulos.ContainsKey(Coluna.Name) Then Coluna.HeaderText = Titulos(Coluna.Name)
                ' Only the sale price and the markup are editable; every other column is
                ' read-only.
                Coluna.ReadOnly = Not (Coluna.Name = "VL_VENDA" OrElse Coluna.Name = "PR_MARKUP")
            Next
            dgv_Pesquisa.Columns("X_EDITOU").Visible = False
            dgv_Pesquisa.Columns("DS_MATERIAL").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The markup percentage of a sale price over its cost; 0 when there is no cost.</summary>
    Private Function Markup(ByVal Custo As Double, ByVal Venda As Double) As Double
        ' A zero cost would divide by zero, so the markup is reported as 0 whatever the price.
        If Custo = 0 Then Return 0
        Return (Venda / Custo - 1) * 100
    End Function

    ''' <summary>A changed markup gives the sale price; a changed price gives the markup.</summary>
    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit
        ' RowIndex below 0 is the header row. A nested call while _calculando is set exits at
        ' once.
        If _calculando OrElse e.RowIndex < 0 Then Exit Sub
        Try
            _calculando = True
            Dim Linha = dgv_Pesquisa.Rows(e.RowIndex)
            Dim Custo As Double = CDbl(Linha.Cells("VL_UNITARIO_CUSTO_CONSUMO").Value)
            Dim Nome As String = dgv_Pesquisa.Columns(e.ColumnIndex).Name
            If Nome = "PR_MARKUP" AndAlso IsNumeric(Linha.Cells("PR_MARKUP").Value) Then
                ' Markup 30 on cost 10 gives 10 * (1 + 30/100) = 13, written as "13.00". A
                ' non-numeric entry matches neither branch and leaves the flag unchanged.
                Linha.Cells("VL_VENDA").Value = Format(Custo * (1 + CDbl(Linha.Cells("PR_MARKUP").Value) / 100), "0.00")
                Linha.Cells("X_EDITOU").Value = "1"
            ElseIf Nome = "VL_VENDA" AndAlso IsNumeric(Linha.Cells("VL_VENDA").Value) Then
                ' The inverse case: the typed price is turned back into a markup with the same
                ' zero-cost rule.
                Linha.Cells("PR_MARKUP").Value = Format(Markup(Custo, CDbl(Linha.Cells("VL_VENDA").Value)), "0.00")
                Linha.Cells("X_EDITOU").Value = "1"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            _calculando = False
        End Try
    End Sub

    ''' <summary>Stores the sale price of every changed row in the material.</summary>
    Private Sub btn_Gravar_Click(sender As Object, e As EventArgs) Handles btn_Gravar.Click
        Try
            ' EndEdit commits the cell still being edited, which runs CellEndEdit, so its flag and
            ' values are set before the loop reads them.
            dgv_Pesquisa.EndEdit()
            For Each Linha As DataGridViewRow In dgv_Pesquisa.Rows
                ' Rows never edited, or whose price is not a number, are skipped.
                If Convert.ToString(Linha.Cells("X_EDITOU").Value) <> "1" OrElse Not IsNumeric(Linha.Cells("VL_VENDA").Value) Then Continue For
                ' Besides the price, the update marks the material with X_VL_VENDA_EDITADO_MARKUP
                ' = 1.
                Executar_Consulta("UPDATE DBO.TBL_MATERIAIS SET VL_VENDA = ?, X_VL_VENDA_EDITADO_MARKUP = 1 WHERE CD_MATERIAL = ?",
                                  CDbl(Linha.Cells("VL_VENDA").Value), CLng(Linha.Cells("CD_MATERIAL").Value))
                ' GravarMD5 is called for the material just updated, keyed by its CD_MATERIAL
                ' filter.
                GravarMD5($"CD_MATERIAL = {CLng(Linha.Cells("CD_MATERIAL").Value)}", "TBL_MATERIAIS", "")
                ' Resetting the flag keeps a second Gravar from rewriting the same row.
                Linha.Cells("X_EDITOU").Value = "0"
            Next
            ' An exception stops the loop. Rows already written keep their new price and reset
            ' flag.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Listar()
    End Sub

    Private Sub txt_Codigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Codigo.KeyDown
        If e.KeyCode = Keys.Enter Then Listar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

    Private Sub frm_Ordem_Producao_Manutencao_Markup_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shift with the exit key is ignored, matching the other screens' key handling.
        If e.KeyCode = Cd_Sair AndAlso Not e.Shift Then Close()
    End Sub

End Class
