' Handles the search grid and the Portador field of a finance maintenance form, as one part of a
' larger partial class. Ticking the X_ATUALIZAR check box in a grid row adds or subtracts that
' row's amount to a running total kept as text in lbl_VlSaldo_Total_Selecionado. The grid's column
' layout is set up on request and saved when the form closes, both keyed by the form's name. The
' Portador text box filters keystrokes, looks up the typed code on validation, and can open a
' search form from a key press or from its button.
Imports System.ComponentModel
Imports System.Data.OleDb
Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both click and double-click land here. Amounts are taken from the current row, preferring
    ''' VL_SALDO, then VL_PARCELA, then _VL_TITULO. For example, a row with VL_SALDO null and
    ''' VL_PARCELA 40 turns a total of "100" into "140" when checked and back to "100" when
    ''' unchecked.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick, dgv_Pesquisa.CellContentDoubleClick
        Try

            ' An empty grid resets the running total to zero rather than adjusting it.
            If dgv_Pesquisa.RowCount <= 0 Then
                Me.lbl_VlSaldo_Total_Selecionado.Text = 0
                Exit Sub
            End If

            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_ATUALIZAR" Then

                ' Acts only when the check box has an uncommitted change, so a click that leaves
                ' the check as it was does not alter the total.
                If dgv_Pesquisa.IsCurrentCellDirty = True Then
                    ' Commits the edit first so that the cell's Value holds the new check state,
                    ' not the one from before the click.
                    dgv_Pesquisa.EndEdit()
                    Dim cmdCommand As New OleDbCommandBuilder
                    Dim Ds_changes As DataTable = Ds_Pesquisa.Tables(0).GetChanges

                    ' A null check value skips this branch and falls to the outer ElseIf chain,
                    ' which subtracts the amount as if the row had been unchecked.
                    If Not IsDBNull(dgv_Pesquisa.Rows(e.RowIndex).Cells("X_ATUALIZAR").Value) Then
                        If dgv_Pesquisa.Rows(e.RowIndex).Cells("X_ATUALIZAR").Value = True Then
                            If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value) Then

                                If dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value IsNot Nothing Then
                                    ' The label text is the running total. It is converted to
                                    ' Decimal, added to, and written back, so it must always hold a
                                    ' number that parses in the current culture. For example,
                                    ' "100" plus a balance of 25.5 gives "125.5".
                                    Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) + CDec(dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value)
                                End If

                            ElseIf Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value) Then

                                If dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value IsNot Nothing Then
                                    Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) + CDec(dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value)
                                End If

                            ElseIf Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value) Then

                                If Not IsNothing(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value) Then
                                    Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) + CDec(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value)
                                End If

                            End If
                        ElseIf dgv_Pesquisa.Rows(e.RowIndex).Cells("X_ATUALIZAR").Value = False Then
                            If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value) Then

                                If dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value IsNot Nothing Then
                                    Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) - CDec(dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value)
                                End If

                            ElseIf Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value) Then

                                If dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value IsNot Nothing Then
                                    Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) - CDec(dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value)
                                End If

                            ElseIf Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value) Then

                                If Not IsNothing(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value) Then
                                    Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) - CDec(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value)
                                End If

                            End If
                        End If
                    ElseIf Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value) Then

                        If dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value IsNot Nothing Then
                            Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) - CDec(dgv_Pesquisa.CurrentRow.Cells("VL_SALDO").Value)
                        End If

                    ElseIf Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value) Then

                        If dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value IsNot Nothing Then
                            Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) - CDec(dgv_Pesquisa.CurrentRow.Cells("VL_PARCELA").Value)
                        End If

                    ElseIf Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value) Then

                        If Not IsNothing(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value) Then
                            Me.lbl_VlSaldo_Total_Selecionado.Text = CDec(Me.lbl_VlSaldo_Total_Selecionado.Text) - CDec(dgv_Pesquisa.CurrentRow.Cells("_VL_TITULO").Value)
                        End If

                    End If

                End If

            End If

        Catch Ex As Exception
            ' Reports the message together with the handler name, found by reflection, and this
            ' form's name; the exception does not propagate.
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnConfigurarColunasGrid_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGrid.Click
        ' Column settings are read and written through helpers keyed by the form name, paired with
        ' the save on closing.
        ConfigurarColunasGrid(Me.Name, Me.dgv_Pesquisa, False)
    End Sub

    Private Sub frm_Financeiro_Manutencao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the current column layout each time the form closes, so the next opening can
        ' restore it.
        SalvarConfiguracaoColunasGrid(Me.Name, Me.dgv_Pesquisa, False)
    End Sub

    Private Sub txt_Portador_GotFocus(sender As Object, e As EventArgs) Handles txt_Portador.GotFocus
        ' Passes the hint text and the value 1 to the shared focus helper; SemFocus below takes
        ' the same 1 when focus leaves.
        Call ComFocus(Me, Me.txt_Portador, "Código do Portador.", 1)
    End Sub

    Private Sub txt_Portador_LostFocus(sender As Object, e As EventArgs) Handles txt_Portador.LostFocus
        Call SemFocus(Me, Me.txt_Portador, 1)
    End Sub

    Private Sub txt_Portador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Portador.KeyDown
        ' The Cd_Campo_Pesq key opens the same search as the button beside the field.
        If e.KeyCode = Cd_Campo_Pesq Then
            Call btn_Portador_Click(sender, e)
            Exit Sub
        End If
    End Sub

    Private Sub txt_Portador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Portador.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Portador_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Portador.Validating

        Try
            ' When the text equals txt_DescCampo, no lookup is done.
            If txt_Portador.Text = txt_DescCampo Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Portador."
            ' Lets the status message repaint before the lookup runs on the UI thread.
            Application.DoEvents()

            ' Looks up the typed code in TBL_FINANCEIRO_PORTADOR using the columns DS_PORTADOR and
            ' CD_PORTADOR, passing lbl_Portador and the text box to the helper.
            BuscaNomePesquisaSecundaria(txt_Portador.Text, "TBL_FINANCEIRO_PORTADOR", lbl_Portador, txt_Portador, "DS_PORTADOR", "CD_PORTADOR", "", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Portador_Click(sender As Object, e As EventArgs) Handles btn_Portador.Click
        Try
            ' The shared frm_Nome is set before the search form opens, so it already holds this
            ' form's name plus "_Portador" when Centra_Pesquisa runs.
            frm_Nome = Me.Name + "_Portador"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
