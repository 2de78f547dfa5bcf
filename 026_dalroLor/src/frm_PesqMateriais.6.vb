' Appends the material codes of the rows selected in the search grid to the label form's product
' box, then asks whether to keep picking.
Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    Private Sub FiltroProduto()
        ' The query is lazy, so the later Count and First rescan the grid's current selection.
        Dim linhasSelecionadas = From linha As DataGridViewRow In dgv_Pesquisa.Rows Where linha.Selected Select linha

        For Each Produto As DataGridViewRow In linhasSelecionadas
            ' Adds ';' only when the box already holds text: empty, then A and B, gives "A;B".
            frm_Materiais_Etiquetas.txt_Produto.Text &= If(frm_Materiais_Etiquetas.txt_Produto.Text.Trim <> "", ";", "") & Produto.Cells("CD_MATERIAL").Value.ToString
        Next

        ' A ';' from this or an earlier pick means several codes, so the label shows the
        ' multiple-selection text.
        If linhasSelecionadas.Count > 0 Then frm_Materiais_Etiquetas.lbl_Produto.Text = If(frm_Materiais_Etiquetas.txt_Produto.Text.Contains(";"), "SELEÇÃO MULTIPLA", linhasSelecionadas.First.Cells("DS_MATERIAL").Value)

        ' No is the default button and closes the search; Yes keeps it open.
        If MsgBox("Deseja selecionar outro produto?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
            Me.Close()
        End If
    End Sub

End Class
