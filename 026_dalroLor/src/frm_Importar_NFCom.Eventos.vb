' Connects the NFCom import screen's controls to shared helpers. The XML path box shows and clears
' its focus hint. The sub-group link opens the sub-group registration modally. The notes grid
' commits a tick as soon as it is clicked and refreshes the item grid whenever the selection
' changes.
Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

    Private Sub ed_ArquivoXML_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_ArquivoXML.GotFocus
        Call Procedures.ComFocus(Me, ed_ArquivoXML, "Arquivo XML da NFCom.", 0)
    End Sub

    Private Sub ed_ArquivoXML_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_ArquivoXML.LostFocus
        Call Procedures.SemFocus(Me, ed_ArquivoXML, 1)
    End Sub

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked
        ' The caller's name and the typed code are placed in shared variables before the modal
        ' form opens. A non-numeric code leaves Codigo_Pesquisado at its earlier value.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        If IsNumeric(txt_SubGrupo.Text) Then
            Variaveis.Codigo_Pesquisado = CLng(txt_SubGrupo.Text)
        End If

        Call CentraMDIFilho_Modal(frm_Materiais_SubGrupo)
    End Sub

    ''' <summary>A marca de seleção vale assim que clicada, sem esperar a célula perder o foco.</summary>
    Private Sub dgv_Pesquisa_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.CurrentCellDirtyStateChanged
        If dgv_Pesquisa.CurrentCell.ColumnIndex = dgv_Pesquisa.Columns("Selecionar").Index Then
            dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        AtualizarGridItens()
    End Sub

End Class
