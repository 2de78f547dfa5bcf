' Quick stock inquiry. Consultar turns the product field into a list of codes and queries the
' warehouse stock view for the session's company and branch. It binds the rows to the grid and
' adds NR_ESTOQUE up into lbl_Total. Pressing Enter in the product field either runs that query
' or, when the text gives no codes, opens the material search first. The search button calls
' Consultar as soon as Centra_Pesquisa returns.
Imports System.Reflection

''' <summary>
''' Quick stock inquiry: the products chosen (codes separated by ";", as the material search
''' writes them; text typed there is taken by the search as the name to look for) and their stock
''' in each warehouse of the company's current branch (SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO).
''' </summary>
Public Class frm_Consulta_Estoque_Simplificado
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Consultar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Produto As New TextBox With {.Name = "txt_Produto", .Width = 250}
    Friend WithEvents btn_Produto As New Button With {.Name = "btn_Produto", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Produto As New Label With {.Name = "lbl_Produto", .AutoSize = True}
    Friend WithEvents lbl_Total As New Label With {.Name = "lbl_Total", .AutoSize = True}
    Friend WithEvents dgv_Estoque As DataGridView

    Public Sub New()
        Me.Name = "frm_Consulta_Estoque_Simplificado"
        Me.Text = "Consulta de Estoque Rápida"
        Me.ClientSize = New Size(900, 500)
        Me.KeyPreview = True
        dgv_Estoque = Grade(Me, "dgv_Estoque")
        Dim Campos = Painel_Campos(Me, 80)
        Linha_Tela(Campos, "Produto", txt_Produto, btn_Produto, lbl_Produto)
        Linha_Tela(Campos, "Estoque Total", lbl_Total)
        Barra_Botoes(Me, btn_Pesquisar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Consultar()
        Try
            Dim Produtos = Codigos_Lista(txt_Produto.Text)
            ' With no codes nothing is queried, and the grid and total keep what they showed
            ' before.
            If Produtos.Count = 0 Then Exit Sub
            Dim Valores As New List(Of Object) From {Codigo_Empresa, Codigo_Filial}
            ' The product codes follow company and branch in Valores, which is the order of the
            ' placeholders in the SQL.
            Valores.AddRange(Produtos.Cast(Of Object))
            Dim Tabela = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE CD_EMPRESA = ? AND CD_FILIAL = ?" &
                                                            " AND CD_MATERIAL IN (" & Marcadores(Produtos.Count) & ") ORDER BY CD_MATERIAL, CD_ALMOXARIFADO", Valores.ToArray()))
            dgv_Estoque.DataSource = Tabela
            ' A null or non-numeric NR_ESTOQUE counts as zero. The total covers every warehouse
            ' row of every listed product: rows of 5 and 2.5 give 7.5, shown with four decimals
            ' and thousands grouping.
            lbl_Total.Text = Format(Tabela.Rows.Cast(Of DataRow)().Sum(Function(r) If(IsNumeric(r("NR_ESTOQUE")), CDbl(r("NR_ESTOQUE")), 0)), "#,##0.0000")
            ' The name is looked up only for a single product. With several codes, lbl_Produto
            ' keeps its previous text.
            If Produtos.Count = 1 Then lbl_Produto.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "DBO.SEL_MATERIAIS", "CD_MATERIAL = " & Produtos(0))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Consultar()
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Text that is not blank but gives no codes goes to the material search. Otherwise,
            ' including for blank text, Enter queries directly.
            If Codigos_Lista(txt_Produto.Text).Count = 0 AndAlso Trim(txt_Produto.Text) <> "" Then btn_Produto_Click(sender, e) Else Consultar()
        End If
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Consultar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
