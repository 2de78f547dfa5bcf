' Lists the branch's promotions that match the filled filters and deletes the grid rows the user
' selects. Pesquisar builds one parameterized query and adds a condition only for each filter that
' has a value. Values are appended to Valores in the same order as their placeholders.
' btn_Excluir_Click deletes each selected row by its CD_ID and then calls Pesquisar again, so the
' grid only shows rows that still exist. The lookup buttons set the shared frm_Nome to this form's
' name before opening their search form.
Imports System.Reflection

''' <summary>
''' Deletes several promotions at once: the branch's promotions (SEL_MATERIAIS_PROMOCAO) of the
''' chosen campaign, products (codes separated by ";", as the material search writes them) and/or
''' brand are listed, and the rows chosen in the grid are deleted from TBL_MATERIAIS_PROMOCAO by
''' CD_ID, as the promotion screen deletes one.
''' </summary>
Public Class frm_Materiais_Promocao_Exclusao_Multipla
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Pesquisar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir Selecionados"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txtCampanhaPromocional As New TextBox With {.Name = "txtCampanhaPromocional", .Width = 90}
    Friend WithEvents btnCampanhaPromocional As New Button With {.Name = "btnCampanhaPromocional", .Text = "...", .Width = 30}
    Friend WithEvents lblCampanhaPromocional As New Label With {.Name = "lblCampanhaPromocional", .AutoSize = True}
    Friend WithEvents txt_Produto As New TextBox With {.Name = "txt_Produto", .Width = 200}
    Friend WithEvents btn_Produto As New Button With {.Name = "btn_Produto", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Produto As New Label With {.Name = "lbl_Produto", .AutoSize = True}
    Friend WithEvents txt_Marca As New TextBox With {.Name = "txt_Marca", .Width = 200}
    Friend WithEvents btn_Marca As New Button With {.Name = "btn_Marca", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Marca As New Label With {.Name = "lbl_Marca", .AutoSize = True}
    Friend WithEvents dgv_Promocoes As DataGridView

    Public Sub New()
        Me.Name = "frm_Materiais_Promocao_Exclusao_Multipla"
        Me.Text = "Exclusão Múltipla de Promoções"
        Me.ClientSize = New Size(900, 500)
        Me.KeyPreview = True
        dgv_Promocoes = Grade(Me, "dgv_Promocoes")
        ' Several rows can be selected at once; btn_Excluir_Click deletes every row in
        ' SelectedRows.
        dgv_Promocoes.MultiSelect = True
        Dim Campos = Painel_Campos(Me, 120)
        Linha_Tela(Campos, "Campanha / Promoção", txtCampanhaPromocional, btnCampanhaPromocional, lblCampanhaPromocional)
        Linha_Tela(Campos, "Produtos", txt_Produto, btn_Produto, lbl_Produto)
        Linha_Tela(Campos, "Marcas", txt_Marca, btn_Marca, lbl_Marca)
        Barra_Botoes(Me, btn_Pesquisar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Pesquisar()
        Try
            ' The placeholders are positional, so each condition added below must push its values
            ' onto Valores right after it.
            Dim Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_PROMOCAO WHERE CD_EMPRESA = ? AND CD_FILIAL = ?"
            Dim Valores As New List(Of Object) From {Codigo_Empresa, Codigo_Filial}
            ' When the campaign text is blank or not numeric, the campaign filter is left off, and
            ' CLng is never reached with text it can't convert.
            If IsNumeric(txtCampanhaPromocional.Text) Then Sql &= " AND CD_NOME_PROMOCAO = ?" : Valores.Add(CLng(txtCampanhaPromocional.Text))
            Dim Produtos = Codigos_Lista(txt_Produto.Text)
            ' Marcadores is given Produtos.Count, and exactly that many codes follow in Valores,
            ' so the IN list and its values stay aligned. For example, three codes give three
            ' values. An empty field adds no condition at all, so no empty IN () is produced.
            If Produtos.Count > 0 Then Sql &= " AND CD_MATERIAL IN (" & Marcadores(Produtos.Count) & ")" : Valores.AddRange(Produtos.Cast(Of Object))
            Dim Marcas = Codigos_Lista(txt_Marca.Text)
            If Marcas.Count > 0 Then Sql &= " AND CD_MARCA IN (" & Marcadores(Marcas.Count) & ")" : Valores.AddRange(Marcas.Cast(Of Object))
            dgv_Promocoes.DataSource = Tabela_Recordset(Executar_Consulta(Sql & " ORDER BY DT_INICIO", Valores.ToArray()))
            ' Clearing the selection after binding means no row is marked for deletion until the
            ' user picks one.
            dgv_Promocoes.ClearSelection()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCampanhaPromocional_Click(sender As Object, e As EventArgs) Handles btnCampanhaPromocional.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Promocao_Nome", False, False)
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
    End Sub

    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' With nothing selected, the method returns without asking anything.
            If dgv_Promocoes.SelectedRows.Count = 0 Then Exit Sub
            ' DefaultButton2 makes No the default answer, so pressing Enter does not confirm the
            ' deletion.
            If MsgBox("Confirma a Exclusão das " & dgv_Promocoes.SelectedRows.Count & " Promoções Selecionadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            For Each Linha_Promocao As DataGridViewRow In dgv_Promocoes.SelectedRows
                ' Each row is deleted by its own statement, so CD_ID must be a column of the
                ' view's result. If one deletion throws, the rows already deleted stay deleted,
                ' the rest are not touched, and Catch reports the error.
                Executar_Consulta("DELETE FROM DBO.TBL_MATERIAIS_PROMOCAO WHERE CD_ID = ?", CLng(Linha_Promocao.Cells("CD_ID").Value))
            Next
            ' Searching again with the same filters removes the deleted rows from the grid before
            ' the status message is set.
            Pesquisar()
            frm_Principal.st_Status.Text = "Exclusão Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
