' Handles part of a form that splits a total amount (edVlTotal) into detail rows stored in
' TBL_CONTRATOS_GESTAO_CUSTOS for the contract whose number is in edLancamento. The bulk delete
' removes every row shown in dgv_Detalhamento, renumbers the survivors with AtualizaItem after
' each deletion, then reloads the grid and totals. Several toolbar buttons act only by sending a
' named key, so a click behaves like pressing that key. The percentage and value fields are
' validated against edVlTotal and each recomputes the other, so the pair stays consistent
' whichever one the user edits. Every handler sends exceptions to Trata_Erros with the method name
' instead of letting them escape.
Imports System.ComponentModel
Imports ADODB
Imports System.Text

Partial Public Class frmProjecaoCustosReceitas
    Inherits System.Windows.Forms.Form

    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            Dim Contador As Integer

            ' The delete proceeds only if btn_Editar is disabled once Alterar returns, so a call
            ' that leaves it enabled ends the handler here.
            Call Alterar()

            If btn_Editar.Enabled = True Then
                Exit Sub
            End If

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' DefaultButton2 makes No the default, so pressing Enter cancels the deletion.
            If MsgBox("Confirma Exclusão de Todas os Desdobramentos?",
                       MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            Loading_Inicia(False)

            ' The grid is not reloaded until after the loop, so Rows(Contador) still indexes the
            ' rows that were shown when the loop started.
            For Contador = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                Deleta_Dados("TBL_CONTRATOS_GESTAO_CUSTOS",
                         "(CD_ID = " & dgv_Detalhamento.Rows(Contador).Cells("CD_ID").Value & ")")
                ' Linha_Atual drops by one per deleted row, so deleting 4 rows lowers it by 4.
                Linha_Atual -= 1

                ' Renumbering runs after every single delete, so the remaining rows get a gap-free
                ' CD_ITEM sequence at each step.
                Call AtualizaItem()

            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' The grid, totals and entry fields are refreshed only after all deletes, since the
            ' loop reads CD_ID from the grid as it stood.
            Call CarregaGridItens()
            Call CarregaTotaisItens()
            Call Novo(2)

            If txtCentroCusto.Enabled = True Then
                txtCentroCusto.Focus()
            End If

            ' When both fields are enabled, this later Focus call wins, so txtContaGerencial ends
            ' up focused.
            If txtContaGerencial.Enabled = True Then
                txtContaGerencial.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers CD_ITEM from 1 for every row of the contract. Rows are read in CD_ITEM order, so
    ''' numbering keeps the existing sequence.
    ''' </summary>
    Private Sub AtualizaItem()
        Try
            Dim RC_Resultado As New ADODB.Recordset
            Dim str_Sql As New StringBuilder
            Dim Cd_Contrato As Long
            ' If edLancamento is not a valid number, TryParse leaves Cd_Contrato at 0 and that
            ' value is used in the query.
            Long.TryParse(edLancamento.Text, Cd_Contrato)

            With RC_Resultado
                .ActiveConnection = CnBanco
                ' A client-side cursor loads the rows locally, so RecordCount is usable and the
                ' UPDATEs run through CnBanco.Execute do not disturb the rows being walked.
                .CursorLocation = CursorLocationEnum.adUseClient

                str_Sql.Append("SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_CUSTOS ")
                str_Sql.Append(String.Format("WHERE CD_CONTRATO = {0} ", Cd_Contrato))
                ' CD_ID breaks ties, so rows sharing a CD_ITEM are numbered in CD_ID order; items
                ' 1, 3, 3 with CD_IDs 10, 12, 11 become 1 (id 10), 2 (id 11), 3 (id 12).
                str_Sql.Append("ORDER BY CD_ITEM, CD_ID ")

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RC_Resultado, str_Sql.ToString())
                str_Sql.Clear()

                If .RecordCount > 0 Then
                    Dim Item As Integer = 1
                    .MoveFirst()
                    While .EOF <> True
                        ' The WHERE uses the row's old CD_ITEM together with its CD_ID, so each
                        ' UPDATE targets exactly the record currently under the cursor.
                        str_Sql.Append(String.Format("UPDATE DBO.TBL_CONTRATOS_GESTAO_CUSTOS Set CD_ITEM = {0} " &
                            "WHERE (CD_CONTRATO = {1}) And " &
                            "(CD_ITEM = {2}) And " &
                            "CD_ID = {3} ", Item, Cd_Contrato, .Fields("CD_ITEM").Value, RC_Resultado.Fields("CD_ID").Value))
                        CnBanco.Execute(str_Sql.ToString)
                        str_Sql.Clear()
                        Item += 1
                        .MoveNext()
                    End While

                End If
                .Close()
            End With

            RC_Resultado = Nothing
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Braces make SendKeys treat the name returned by Busca_Descricao_Tecla as a named key
            ' rather than literal characters; the buttons below use the same pattern.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtNrPercentual_GotFocus(sender As Object, e As EventArgs) Handles txtNrPercentual.GotFocus
        ComFocus(Me, txtNrPercentual, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrPercentual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNrPercentual.KeyPress
        ' NumerosD gets the pressed key and the control's current text, and the character it
        ' returns replaces the keystroke.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrPercentual_LostFocus(sender As Object, e As EventArgs) Handles txtNrPercentual.LostFocus
        SemFocus(Me, txtNrPercentual, 1)
    End Sub

    Private Sub txt_NrPercentual_Validating(sender As Object, e As CancelEventArgs) Handles txtNrPercentual.Validating
        Try
            If IsNumeric(txtNrPercentual.Text) = False Then
                ' Non-numeric input is reset to 0 first, so the numeric conversions below get a
                ' number from this field.
                txtNrPercentual.Text = 0
            End If

            If ToDouble(txtNrPercentual.Text, 0) > 100 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtNrPercentual, "O Percentual desdobrado não pode ultrapassar 100%.", ErrorIconAlignment.MiddleLeft)
                ' Cancelling keeps focus in the field until the percentage is at most 100.
                e.Cancel = True
                Exit Sub
            Else
                ' In this branch the test is always true, so both error icons are cleared whenever
                ' the percentage is in range.
                If ToDouble(txtNrPercentual.Text, 0) <= 100 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtNrPercentual, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtVlCusto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The value is derived from the percentage, e.g. total 2000 and 25 percent gives 2000
            ' * 25 / 100 = 500; a non-numeric edVlTotal makes CDbl throw and the exception goes to
            ' Trata_Erros.
            txtVlCusto.Text = CDbl(edVlTotal.Text) * CDbl(txtNrPercentual.Text) / 100
            Call FormataCampos()
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContaGerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaGerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtVlCusto_Validating(sender As Object, e As CancelEventArgs) Handles txtVlCusto.Validating
        Try
            If ToDouble(txtVlCusto.Text, 0) > ToDouble(edVlTotal.Text, 0) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtVlCusto, String.Format("O Valor não pode ultrapassar R$ {0}", edVlTotal.Text), ErrorIconAlignment.MiddleLeft)
                ' Unlike the percentage check, this one does not cancel, so focus can leave while
                ' the error icon stays and the percentage is left unchanged.
                Exit Sub
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtVlCusto, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The reverse of the percentage handler: value 500 of total 2000 gives 500 / 2000 *
            ' 100 = 25.
            txtNrPercentual.Text = CDbl(txtVlCusto.Text) / CDbl(edVlTotal.Text) * 100
            Call FormataCampos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
