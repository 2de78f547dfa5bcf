' Handles three actions on the installments form. Double-clicking a grid row stores that row's
' Codigo and index, then calls Localizar. The history button opens the change-log search only when
' lbl_ID is numeric. Bulk delete calls Alterar and continues only if btn_Editar ends up disabled;
' after confirmation it deletes each grid row by Orcamento and Codigo, then refreshes totals and
' calls Novo(2).
Partial Public Class frm_Orcamentos_Parcelas
    Inherits System.Windows.Forms.Form

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Stops here on an empty grid, so CurrentRow is read only when rows exist.
            If dgv_Detalhamento.RowCount <= 0 Then : Exit Sub : End If
            ' Faz Pesquisa PrimÃ¡ria 
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("Codigo").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If Not IsNumeric(lbl_ID.Text) Then : Exit Sub : End If     ' Se NÃ£o Existe Registro, nÃ£o PODE Alterar

        ' The shared frm_Nome holds this form's name before the log search opens.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
    End Sub

    Private Sub btn_Excluir_Multiplo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            Alterar()
            ' If btn_Editar is still enabled after Alterar, the form is not in edit mode and
            ' nothing is deleted.
            If btn_Editar.Enabled = True Then : Exit Sub : End If
            If dgv_Detalhamento.RowCount <= 0 Then : Exit Sub : End If
            Dim Orcamento As Long
            ' An empty or non-numeric budget number ends the delete before the confirmation
            ' prompt.
            If Not Long.TryParse(ed_Orcamento.Text.Trim(), Orcamento) Then : Exit Sub : End If

            If MsgBox("Deseja realmente excluir TODOS OS REGISTROS APRESENTADOS NO GRID ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then : Exit Sub : End If

            For contador As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Apagando Registro/Seq : "
                ' DoEvents lets the status text repaint while the loop runs.
                Application.DoEvents()
                Dim Codigo As Long = Convert.ToInt64(dgv_Detalhamento.Rows(contador).Cells("Codigo").Value)
                ' InvariantCulture writes plain digits, so Codigo 1234 goes into the WHERE clause
                ' as "1234".
                Call Deleta_Dados("tb_Orcamentos_Parcelas", "WHERE tb_Orcamentos_Parcelas.Orcamento = " & Orcamento.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND tb_Orcamentos_Parcelas.Codigo = " & Codigo.ToString(System.Globalization.CultureInfo.InvariantCulture) & "")
            Next
            MsgBox("Todos os Registros foram Deletados !", MsgBoxStyle.Information, My.Application.Info.Title)
            Carrega_Totais_Parcelas()
            Novo(2)
            If txt_VlParcela.Enabled Then : txt_VlParcela.Focus() : End If
            st_Status.Text = "Pronto !"
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
