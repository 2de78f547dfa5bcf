' Event handlers for the installment screen of a billing note. They generate installments, reopen
' a grid row, print a duplicate, open the change log, look up a wallet code in the Carteiras table
' and delete every detail row of the current entry. Shared variables such as Codigo_Pesquisado,
' Linha_Atual, frm_Nome and txt_Sql are filled in just before the helper that runs next. Each Try
' block sends failures to Trata_Erros with the exception message, the current method name and the
' form name.
Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    Private Sub btn_GerarParcelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GerarParcelas.Click
        Try
            ' Blank or whitespace-only interval text goes straight to normal generation. If the
            ' user answers No to the prompt, nothing is generated, because normal generation is
            ' not used as a fallback.
            If Trim(txt_Intervalos_Pagamento.Text) <> "" Then
                If MsgBox("Existem intervalos de parcelas sem preenchimento...Deseja realmente gerar parcelas em todos os intervalos ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = Windows.Forms.DialogResult.Yes Then Gerar_Parcelas_Digitadas()
            Else
                Gerar_Parcelas_Normal()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Space(1) + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Exiting on an empty grid keeps CurrentRow from being read when there is no row.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The row's Cd_Lancamento and index are stored before Localizar is called, so both
            ' values are in place when it runs.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("Cd_Lancamento").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Space(1) + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Duplicata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Duplicata.Click
        Try
            ' Or does not short-circuit, so both tests are evaluated. The report only runs when
            ' Nr_Documento is numeric and Cod_Status equals Cancelado. Either failing test shows
            ' the message and exits.
            If Not (IsNumeric(Dados_Cabecalho.Nr_Documento.Text)) Or Dados_Cabecalho.Cod_Status <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Cancelado Then
                MsgBox(" Geração da duplicata somente é possivel com o cadastro salvo", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            Call Relatorio_Duplicata()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Space(1) + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' A non-numeric lbl_ID ends the handler silently, without opening the log search.
        If Not (IsNumeric(lbl_ID.Text)) Then Exit Sub
        ' frm_Nome is set before Centra_Pesquisa so the log search form is opened with this form's
        ' name in place.
        frm_Nome = Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The typed character is replaced with whatever character code Numeros returns for the
        ' key's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the wallet button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Space(1) + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Carteira_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely, leaving the label and error
            ' provider unchanged.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Pesquisando codigo informado..."
                ' DoEvents lets the status text paint before the database query blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
                Dim TBCarteira As New ADODB.Recordset
                With TBCarteira
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    txt_Sql = "SELECT NomeCarteira FROM Carteiras Where Carteiras.CodCarteira = " & txt_Carteira.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TBCarteira, txt_Sql)
                    ' txt_Sql is shared, so it is cleared once the recordset is open.
                    txt_Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não encontrada")
                        ' Cancelling the Validating event keeps focus in the wallet box until a
                        ' code found in Carteiras, or a non-numeric value, is entered.
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("NomeCarteira").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "")
                    End If
                    .Close()
                    TBCarteira = Nothing
                End With
            Else
                ' Non-numeric text, including an empty box, clears the wallet name and any error
                ' marker instead of querying.
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Space(1) + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The ".txt_Carteira" suffix names the target field along with the form, before the
            ' Carteiras search opens.
            frm_Nome = Me.Name & ".txt_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "Carteiras")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Space(1) + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub dtp_Vencimento_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtp_Vencimento.ValueChanged
        ' The picker value is copied as text with a two-digit day and month and a four-digit year,
        ' separated by slashes.
        txt_DtVencimento.Text = Format(dtp_Vencimento.Value, "dd/MM/yyyy")
    End Sub

    Private Sub txt_Intervalos_Pagamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Intervalos_Pagamento.GotFocus
        Call ComFocus(Me, txt_Intervalos_Pagamento, "", 0)
    End Sub

    Private Sub txt_Intervalos_Pagamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Intervalos_Pagamento.LostFocus
        Call SemFocus(Me, txt_Intervalos_Pagamento, 1)
    End Sub

    Private Sub txt_Intervalos_Pagamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Intervalos_Pagamento.KeyDown
        ' Only the Enter key reaches the save prompt.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' DefaultButton2 makes No the default answer, so pressing Enter again does not save.
        ' Gravar(0) runs only on Yes.
        If MsgBox("Ao digitar um caractere nessa caixa, será feito salvamento automatico do documento... Deseja salvar documento agora ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = Windows.Forms.DialogResult.Yes Then
            Call Gravar(0)
        End If
    End Sub

    Private Sub btn_Excluir_Multiplo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            ' Alterar is called first. If btn_Editar is still enabled afterwards, the form is not
            ' in edit mode and nothing is deleted.
            Call Alterar()
            If btn_Editar.Enabled = True Then Exit Sub
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If MsgBox("Confirma exclusão de todos documentos desse lançamento...?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' One Deleta_Dados call runs per grid row, keyed by the entry number and that row's
            ' Cd_Lancamento as Sequencial. The grid is not reloaded inside the loop, so every
            ' index stays valid; three rows give three delete calls.
            For Indice_SDG As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Deletando dados..."
                System.Windows.Forms.Application.DoEvents()
                Call Deleta_Dados("Detalhamento", "Lancamento = " & ed_Lancamento.Text & " and Sequencial = " & dgv_Detalhamento.Rows(Indice_SDG).Cells("Cd_Lancamento").Value & ";")
            Next

            MsgBox("Todos os documentos foram deletados", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Totals are reloaded after the deletes and before Novo(2) resets the entry.
            Call Carrega_Totais_Parcelas()
            Call Novo(2)

            ' Focus is only moved when the installment value box is enabled.
            If txt_VlParcela.Enabled = True Then txt_VlParcela.Focus()

            st_Status.Text = ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Space(1) + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

End Class
