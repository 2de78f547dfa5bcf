' A form built in code that lists, adds, changes and deletes the comments of one entity. Load
' takes the entity code from lbl_Cod on the open form named by frm_Nome. Listar fills the grid and
' empties the editor. A grid click copies a row into ed_Item and txt_Comentario. Because ed_Item
' is read-only, only a grid click gives it a number, and that number decides whether Salvar
' updates or inserts and whether Excluir can delete.
Imports System.Reflection

''' <summary>
''' The comments on the customer shown on the screen named by frm_Nome (its lbl_Cod), in
''' TBL_ENTIDADES_COMENTARIOS (one row per item, CD_ITEM numbering them): listed, added (the next
''' item), changed and deleted.
''' </summary>
Public Class frm_Clientes_Comentarios
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Entidade As New Label With {.Name = "lbl_Entidade", .AutoSize = True}
    ''' <summary>
    ''' Being read-only, this field gets a number only from a grid click and is cleared by Novo and
    ''' Listar.
    ''' </summary>
    Friend WithEvents ed_Item As New TextBox With {.Name = "ed_Item", .Width = 60, .ReadOnly = True}
    Friend WithEvents txt_Comentario As New TextBox With {.Name = "txt_Comentario", .Width = 600, .Height = 80, .Multiline = True, .ScrollBars = ScrollBars.Vertical}
    Friend WithEvents dgv_Comentarios As DataGridView

    Private Cd_Entidade As Long

    Public Sub New()
        Me.Name = "frm_Clientes_Comentarios"
        Me.Text = "Comentários do Cliente"
        Me.ClientSize = New Size(800, 460)
        Me.KeyPreview = True
        ' The grid is created and placed here, so it exists before Load calls Listar.
        dgv_Comentarios = Grade(Me, "dgv_Comentarios")
        Dim Campos = Painel_Campos(Me, 160)
        Linha_Tela(Campos, "Cliente", lbl_Entidade)
        Linha_Tela(Campos, "Item", ed_Item)
        Linha_Tela(Campos, "Comentário", txt_Comentario)
        Barra_Botoes(Me, btn_Novo, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Clientes_Comentarios_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The caller must set frm_Nome before opening this form. The first other open form with
        ' that Name supplies lbl_Cod.
        Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Nome)
        Dim Codigo = If(Chamou Is Nothing, Nothing, Chamou.Controls.Find("lbl_Cod", True).FirstOrDefault())
        Cd_Entidade = If(Codigo IsNot Nothing AndAlso IsNumeric(Codigo.Text), CLng(Codigo.Text), 0)
        ' With no entity, the label stays blank. Listar still runs, using code 0.
        lbl_Entidade.Text = If(Cd_Entidade = 0, "", Cd_Entidade & " - " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Entidade))
        Listar()
    End Sub

    Private Sub Listar()
        Try
            ' The editor is emptied on every refresh, so the next save is an insert unless a row
            ' is clicked again.
            ed_Item.Text = ""
            txt_Comentario.Text = ""
            dgv_Comentarios.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_ITEM, DS_COMENTARIO FROM DBO.TBL_ENTIDADES_COMENTARIOS WHERE CD_ENTIDADE = ? ORDER BY CD_ITEM", Cd_Entidade))
            ' No row is left highlighted while the editor is empty.
            dgv_Comentarios.ClearSelection()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Comentarios_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Comentarios.CellClick
        ' A click on the header row (index -1) is ignored.
        If e.RowIndex < 0 Then Exit Sub
        ed_Item.Text = Convert.ToString(dgv_Comentarios.Rows(e.RowIndex).Cells("CD_ITEM").Value)
        txt_Comentario.Text = Convert.ToString(dgv_Comentarios.Rows(e.RowIndex).Cells("DS_COMENTARIO").Value)
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ed_Item.Text = ""
        txt_Comentario.Text = ""
        txt_Comentario.Focus()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' A blank comment, or a missing entity, is never saved.
            If Cd_Entidade = 0 OrElse Trim(txt_Comentario.Text) = "" Then Exit Sub
            ' A number in ed_Item means the comment came from a grid row, so that item is updated
            ' in place.
            If IsNumeric(ed_Item.Text) Then
                Executar_Consulta("UPDATE DBO.TBL_ENTIDADES_COMENTARIOS SET DS_COMENTARIO = ? WHERE CD_ENTIDADE = ? AND CD_ITEM = ?", Trim(txt_Comentario.Text), Cd_Entidade, CLng(ed_Item.Text))
            Else
                ' The new item number comes from Busca_MaxItem over this entity's rows only.
                Dim Item As Long = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_COMENTARIOS", "CD_ENTIDADE = " & Cd_Entidade)
                Executar_Consulta("INSERT INTO DBO.TBL_ENTIDADES_COMENTARIOS (CD_ENTIDADE, CD_ITEM, DS_COMENTARIO) VALUES (?, ?, ?)", Cd_Entidade, Item, Trim(txt_Comentario.Text))
            End If
            Listar()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            If Not IsNumeric(ed_Item.Text) Then Exit Sub
            ' No is the default button, so pressing Enter keeps the comment.
            If MsgBox("Confirma Exclusão do Comentário?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Only this item is deleted. The other items keep their numbers.
            Executar_Consulta("DELETE FROM DBO.TBL_ENTIDADES_COMENTARIOS WHERE CD_ENTIDADE = ? AND CD_ITEM = ?", Cd_Entidade, CLng(ed_Item.Text))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
