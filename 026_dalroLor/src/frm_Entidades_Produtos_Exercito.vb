' Keeps the list of materials one entity may trade, stored as entity/material pairs in
' TBL_ENTIDADES_PRODUTOS_EXERCITO. The entity code is read once on Load from
' frm_Entidades_Dados_Adicionais. Listar reloads the grid and clears the inputs after every insert
' or delete. A material is entered by typing its code or through frm_PesqMateriais, whose result
' arrives in Codigo_Pesquisado. Its name, looked up in TBL_MATERIAIS, both labels the choice and
' gates the insert.
Imports System.Reflection

''' <summary>
''' The Army-controlled products the entity shown on the additional-data screen (its lbl_Cod) is
''' authorized to trade, in TBL_ENTIDADES_PRODUTOS_EXERCITO: listed, added (picked in txt_Produto
''' through the material search) and removed.
''' </summary>
Public Class frm_Entidades_Produtos_Exercito
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Incluir As New ToolStripButton With {.Name = "btn_Incluir", .Text = "Incluir"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Entidade As New Label With {.Name = "lbl_Entidade", .AutoSize = True}
    Friend WithEvents txt_Produto As New TextBox With {.Name = "txt_Produto", .Width = 90}
    Friend WithEvents btn_Produto As New Button With {.Name = "btn_Produto", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Produto As New Label With {.Name = "lbl_Produto", .AutoSize = True}
    Friend WithEvents dgv_Produtos As DataGridView

    ''' <summary>
    ''' It is 0 when the data screen's lbl_Cod is not numeric, and then nothing can be added.
    ''' </summary>
    Private Cd_Entidade As Long

    Public Sub New()
        Me.Name = "frm_Entidades_Produtos_Exercito"
        Me.Text = "Produtos Autorizados pelo Exército"
        Me.ClientSize = New Size(700, 420)
        Me.KeyPreview = True
        dgv_Produtos = Grade(Me, "dgv_Produtos")
        Dim Campos = Painel_Campos(Me, 80)
        Linha_Tela(Campos, "Entidade", lbl_Entidade)
        Linha_Tela(Campos, "Produto", txt_Produto, btn_Produto, lbl_Produto)
        Barra_Botoes(Me, btn_Incluir, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Entidades_Produtos_Exercito_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Reads the default instance of frm_Entidades_Dados_Adicionais directly, so the entity is
        ' whatever that form shows when this one loads.
        Cd_Entidade = If(IsNumeric(frm_Entidades_Dados_Adicionais.lbl_Cod.Text), CLng(frm_Entidades_Dados_Adicionais.lbl_Cod.Text), 0)
        lbl_Entidade.Text = If(Cd_Entidade = 0, "", Cd_Entidade & " - " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Entidade))
        Listar()
    End Sub

    Private Sub Listar()
        Try
            txt_Produto.Text = ""
            lbl_Produto.Text = ""
            ' The LEFT JOIN keeps pairs whose material has no row in TBL_MATERIAIS, and they show
            ' an empty description.
            dgv_Produtos.DataSource = Tabela_Recordset(Executar_Consulta("SELECT P.CD_MATERIAL, M.DS_MATERIAL FROM DBO.TBL_ENTIDADES_PRODUTOS_EXERCITO P" &
                                                                        " LEFT JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = P.CD_MATERIAL WHERE P.CD_ENTIDADE = ? ORDER BY M.DS_MATERIAL", Cd_Entidade))
            dgv_Produtos.ClearSelection()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        ' The search is opened under the name "frm_Materiais", while frm_Nome names this form as
        ' the caller.
        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        ' Only an empty box is filled, and only when the search left a positive code.
        If Trim(txt_Produto.Text) = "" AndAlso CLng(Codigo_Pesquisado) > 0 Then txt_Produto.Text = CStr(Codigo_Pesquisado)
    End Sub

    Private Sub txt_Produto_TextChanged(sender As Object, e As EventArgs) Handles txt_Produto.TextChanged
        ' Non-numeric text clears the label, and btn_Incluir_Click treats an empty label as no
        ' valid product.
        lbl_Produto.Text = If(IsNumeric(txt_Produto.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "DBO.TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text)), "")
    End Sub

    Private Sub btn_Incluir_Click(sender As Object, e As EventArgs) Handles btn_Incluir.Click
        Try
            ' Exits silently unless the entity, a numeric code and its looked-up description are
            ' all present.
            If Cd_Entidade = 0 OrElse Not IsNumeric(txt_Produto.Text) OrElse lbl_Produto.Text = "" Then Exit Sub
            Executar_Consulta("INSERT INTO DBO.TBL_ENTIDADES_PRODUTOS_EXERCITO (CD_ENTIDADE, CD_MATERIAL) VALUES (?, ?)", Cd_Entidade, CLng(txt_Produto.Text))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            If dgv_Produtos.CurrentRow Is Nothing Then Exit Sub
            If MsgBox("Confirma Exclusão do Produto Autorizado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' The key pair is this entity plus the CD_MATERIAL cell of the focused row.
            Executar_Consulta("DELETE FROM DBO.TBL_ENTIDADES_PRODUTOS_EXERCITO WHERE CD_ENTIDADE = ? AND CD_MATERIAL = ?", Cd_Entidade, CLng(dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
