' Event handlers and permission checks for the service-order items screen. Double-clicking a
' detail row stores its item code and row index in shared variables, calls Localizar, then
' restores the selection and scroll position. Enter in the notes box saves the item after
' confirmation. Refusing a linked product updates its database row, reloads the linked grid and
' totals, and then calls GravarMD5 for the whole order.
Imports ADODB
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.ConexaoBd
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Ordem_Servico_Produtos_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            ' The top visible row is saved before Localizar runs so the grid's scroll position can
            ' be put back afterward.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Codigo_Pesquisado and Linha_Atual are set before Localizar is called. Linha_Atual is
            ' used afterward to reselect the row the user double-clicked.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow

        Catch ex As Exception

            ' The error message and the running method's name are passed to Trata_Erros along with
            ' this form's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Produto.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' The default button is No (vbDefaultButton2), so a second Enter press declines
            ' instead of saving. Gravar(0) runs only on Yes.
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The log search opens only when lbl_ID holds a number. frm_Nome is set to this form's
        ' name first.
        If IsNumeric(lbl_ID.Text) = True Then

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    Private Sub dgv_Produtos_Vinculado_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos_Vinculado.CellContentClick

        Try
            ' Clicks are ignored while btn_Editar is enabled.
            If btn_Editar.Enabled = True Then Exit Sub

            If dgv_Produtos_Vinculado.RowCount <= 0 Then Exit Sub

            If dgv_Produtos_Vinculado.Columns(e.ColumnIndex).Name = "BTN_RECUZADO" Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando dados"
                ' DoEvents lets the status text repaint before the modal confirmation box appears.
                Call Application.DoEvents()

                If MsgBox("Confirma Recusar Produto: " & dgv_Produtos_Vinculado.CurrentRow.Cells(2).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    My.Forms.frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                If dgv_Produtos_Vinculado.Columns(e.ColumnIndex).Name = "BTN_RECUZADO" Then
                    ' These statements target the row whose CD_ORDEM matches ed_Ordem and whose
                    ' CD_ITEM matches the current row's CD_ITEM_VINCULADO. The first sets
                    ' X_RECUZADO to 1, and the second appends "-Item Recusado" to DS_OBS. A
                    ' non-numeric value makes CLng throw, and the Catch block handles it.
                    CnBanco.Execute("UPDATE TBL_ORDEM_SERVICO_ITENS SET X_RECUZADO = 1 WHERE CD_ORDEM = " & CLng(ed_Ordem.Text) & " AND CD_ITEM = " & CLng(dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value))
                    CnBanco.Execute("UPDATE TBL_ORDEM_SERVICO_ITENS SET DS_OBS = DS_OBS + '-Item Recusado' WHERE CD_ORDEM = " & CLng(ed_Ordem.Text) & " AND CD_ITEM = " & CLng(dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value))
                    Call Atualiza_Registro_D4(ed_Ordem.Text, dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value, "ORDEM_SERVICO_ITEM", True, 1)
                End If

                ' The linked grid is reloaded before the totals are recalculated.
                Call Carrega_Grid_Itens_Vinculados()

                Call Carrega_Totais_Itens()

                If txt_Produto.Enabled = True Then Call txt_Produto.Focus()
            End If

            ' This call covers every item row of the order. It runs on any click that gets past
            ' the early exits, not only on refusals.
            Call GravarMD5($"CD_ORDEM = {ed_Ordem.Text}", "TBL_ORDEM_SERVICO_ITENS", "")

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub dgv_Produtos_Vinculado_DragDrop(sender As Object, e As DragEventArgs) Handles dgv_Produtos_Vinculado.DragDrop

    End Sub

    Private Function ValidarEdicaoPermissaoSituacao(acao As String) As Boolean
        ' Returns False only when the permission check passes and a
        ' TBL_ORDEM_SERVICO_ITENS_SERVICO row exists for this order. In that case it also sets
        ' Codigo_Pesquisado to 1 and calls Localizar. Otherwise it returns True.
        If ValidarEdicaoInclusaoPermissoes(BuscarCodigoSituacaoOrdemServico(CInt(ed_Ordem.Text)), acao) AndAlso VerificarExisteItemLancado(ed_Ordem.Text, "CD_ORDEM", "TBL_ORDEM_SERVICO_ITENS_SERVICO") Then
            Codigo_Pesquisado = 1
            Call Localizar()
            Return False
        Else
            Return True
        End If
    End Function

    Private Function ValidarGravacaoPermissaoSituacao(acao As String) As Boolean
        ' Returns True when the permission check passes. Otherwise the function ends without a
        ' Return, so it yields False, the Boolean default.
        If ValidarEdicaoInclusaoPermissoes(BuscarCodigoSituacaoOrdemServico(CInt(ed_Ordem.Text)), acao) Then
            Return True
        End If
    End Function

End Class
