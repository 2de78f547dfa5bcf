' Drives the receivable and payable tabs of a title write-off form: it checks the launch-date
' range, reloads the grid of the selected tab when a status filter is clicked, and switches
' buttons and labels to match. Ticking a row's checkbox adds that row's amounts to running-total
' labels, and unticking subtracts them. The totals live only in the label text and are parsed back
' with CDbl on every click, so they stay right only while each toggle passes through these
' handlers. Cell formatting shades overdue rows, and a double-click on either grid forwards to
' btn_Baixar_Click. Most handlers send exceptions to Trata_Erros with the method name added.
Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the final-date box loses focus. A failed format check cancels the event so focus
    ''' stays in the box. A range error only sets an icon and does not cancel, so the user can still
    ''' leave the box.
    ''' </summary>
    Private Sub txtDtLancamentoFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDtLancamentoFinal.Validating
        Try
            If Trim(txtDtLancamentoFinal.Text) <> "" Then
                ' Format_Data receives the textbox as well as its text. When it returns False,
                ' e.Cancel keeps the user in the box and the range check is skipped.
                If Format_Data(Me.txtDtLancamentoFinal, Me.txtDtLancamentoFinal.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' A blank initial date takes the final date, which makes a one-day range. It also
                ' keeps CDate on the next line from getting an empty string.
                If Trim(txtDtLancamentoInicial.Text) = "" Then
                    txtDtLancamentoInicial.Text = txtDtLancamentoFinal.Text
                End If
                ' When the final date is earlier than the initial one, only the final box gets the
                ' icon. Equal dates count as valid and clear both icons.
                If CDate(txtDtLancamentoFinal.Text) < CDate(txtDtLancamentoInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtLancamentoFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    ' Both boxes are cleared here because an earlier error may have been left on
                    ' either of them.
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtLancamentoInicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtLancamentoFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank or whitespace final box is never a date, so it always takes the initial
                ' box's text here, even when that text is empty too.
                If IsDate(txtDtLancamentoFinal.Text) = False Then
                    txtDtLancamentoFinal.Text = txtDtLancamentoInicial.Text
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Matches the tab by its exact caption; any other caption reloads nothing but still changes
    ''' the buttons below. The open, to-fall-due and overdue filters all run the same steps: enable
    ''' grouped generation for the current tab only, enable collective write-off, disable delete,
    ''' and hide the paid-amount label and its caption.
    ''' </summary>
    Private Sub X_EmAberto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_EmAberto.Click
        Select Case Me.tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                Call Contas_AReceber()
                btn_GeraCR_Agrupado.Enabled = True
            Case "Contas a Pagar"
                Call Contas_APagar()
                btn_GeraCP_Agrupado.Enabled = True
        End Select

        btn_Baixa_Coletiva.Enabled = True
        btn_Excluir.Enabled = False
        Label30.Visible = False
        lbl_VlBaixado.Visible = False
    End Sub
    ''' <summary>
    ''' Identical to the open and overdue handlers, so a change to one of the three should be copied
    ''' to the other two.
    ''' </summary>
    Private Sub X_AVencer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_AVencer.Click
        Select Case Me.tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                Call Contas_AReceber()
                btn_GeraCR_Agrupado.Enabled = True
            Case "Contas a Pagar"
                Call Contas_APagar()
                btn_GeraCP_Agrupado.Enabled = True
        End Select

        btn_Baixa_Coletiva.Enabled = True
        btn_Excluir.Enabled = False
        Label30.Visible = False
        lbl_VlBaixado.Visible = False
    End Sub
    ''' <summary>
    ''' Same steps as the open and to-fall-due handlers.
    ''' </summary>
    Private Sub X_Vencidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_Vencidos.Click
        Select Case Me.tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                Call Contas_AReceber()
                btn_GeraCR_Agrupado.Enabled = True
            Case "Contas a Pagar"
                Call Contas_APagar()
                btn_GeraCP_Agrupado.Enabled = True
        End Select

        btn_Baixa_Coletiva.Enabled = True
        btn_Excluir.Enabled = False
        Label30.Visible = False
        lbl_VlBaixado.Visible = False
    End Sub
    ''' <summary>
    ''' For paid titles, grouped generation and collective write-off are switched off, and the
    ''' collective panel is hidden and unchecked. Select-all and select-none are enabled, and the
    ''' paid-amount label is shown.
    ''' </summary>
    Private Sub X_Baixados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_Baixados.Click
        Select Case Me.tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                Call Contas_AReceber()
                btn_GeraCR_Agrupado.Enabled = False

            Case "Contas a Pagar"
                Call Contas_APagar()
                btn_GeraCP_Agrupado.Enabled = False
        End Select

        gb_BaixaColetiva.Visible = False
        btn_Baixa_Coletiva.Checked = False
        btn_Baixa_Coletiva.Enabled = False

        btn_Nenhum.Enabled = True
        btn_Todos.Enabled = True

        ' Delete is available in the paid view only when X_Permite_Exclusao_Multiplas_Baixas is
        ' True.
        If X_Permite_Exclusao_Multiplas_Baixas = True Then
            btn_Excluir.Enabled = True
        Else
            btn_Excluir.Enabled = False
        End If

        Label30.Visible = True
        lbl_VlBaixado.Visible = True
    End Sub
    ''' <summary>
    ''' Same as the paid view, except that delete stays disabled whatever
    ''' X_Permite_Exclusao_Multiplas_Baixas holds.
    ''' </summary>
    Private Sub X_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_Todos.Click
        Select Case Me.tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                Call Contas_AReceber()
                btn_GeraCR_Agrupado.Enabled = False
            Case "Contas a Pagar"
                Call Contas_APagar()
                btn_GeraCP_Agrupado.Enabled = False
        End Select

        gb_BaixaColetiva.Visible = False
        btn_Baixa_Coletiva.Checked = False
        btn_Baixa_Coletiva.Enabled = False

        btn_Nenhum.Enabled = True
        btn_Todos.Enabled = True

        btn_Excluir.Enabled = False

        Label30.Visible = True
        lbl_VlBaixado.Visible = True
    End Sub
    ''' <summary>
    ''' Choosing the receivable option calls Habilita_Email, and any error goes to Trata_Erros.
    ''' </summary>
    Private Sub X_Titulos_AReceber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_Titulos_AReceber.Click
        Try
            Call Habilita_Email()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Handles checkbox clicks in the payable grid. Clicks on other columns change no totals, but
    ''' they still call Formata_Campos.
    ''' </summary>
    Private Sub dgv_Contas_APagar_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Contas_APagar.CellContentClick
        Try
            If dgv_Contas_APagar.RowCount > 0 Then
                If dgv_Contas_APagar.Columns(e.ColumnIndex).Name = "X_BAIXAR_CP" Then
                    ' CellContentClick fires before the checkbox value is committed. EndEdit
                    ' commits it, so the value read below is the new state. A click that leaves
                    ' the cell clean changes no totals.
                    If dgv_Contas_APagar.IsCurrentCellDirty Then
                        dgv_Contas_APagar.EndEdit()
                        Dim lUpPag As New OleDb.OleDbCommandBuilder
                        lUpPag = Nothing
                        Ds_Contas_APagar.Tables(0).GetChanges()
                        ' A ticked box must hold 1 to be added to the totals. DBNull and any
                        ' other value take the subtracting branch.
                        If IsDBNull(dgv_Contas_APagar.Rows(e.RowIndex).Cells("X_BAIXAR_CP").Value) = False AndAlso dgv_Contas_APagar.Rows(e.RowIndex).Cells("X_BAIXAR_CP").Value = 1 Then
                            If dgv_Contas_APagar.Rows(e.RowIndex).Cells("X_BAIXAR_CP").Value = 1 Then
                                ' The balance, interest and their sum move only when
                                ' Considera_Lancamento_Parcial_Pagar returns True. Example: with
                                ' saldo 100, juro 5 and labels at 0, a tick gives 100, 5 and 105,
                                ' and an untick brings all three back to 0.
                                If Considera_Lancamento_Parcial_Pagar() = True Then
                                    ' The checkbox is read from e.RowIndex, but the amounts come
                                    ' from CurrentRow, and the two agree when the click made that
                                    ' row current. A label whose text is not numeric makes CDbl
                                    ' throw, which ends in Trata_Erros.
                                    lbl_VlSaldo_Selecionado.Text = CDbl(lbl_VlSaldo_Selecionado.Text) + CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value)
                                    lbl_VlJuros_Selecionado.Text = CDbl(lbl_VlJuros_Selecionado.Text) + CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_JURO_CP").Value)
                                    lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) + (CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_JURO_CP").Value) + CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value))
                                End If
                                ' The paid amount VL_PAGAMENTO_CP is added whatever the
                                ' partial-launch check returned.
                                lbl_VlBaixado.Text = CDbl(lbl_VlBaixado.Text) + CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_PAGAMENTO_CP").Value)
                            End If
                        Else
                            ' Unticking subtracts exactly what ticking added, so the labels return
                            ' to their earlier values only if the row's amounts have not changed
                            ' in between.
                            If Considera_Lancamento_Parcial_Pagar() = True Then
                                lbl_VlSaldo_Selecionado.Text = CDbl(lbl_VlSaldo_Selecionado.Text) - CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value)
                                lbl_VlJuros_Selecionado.Text = CDbl(lbl_VlJuros_Selecionado.Text) - CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_JURO_CP").Value)
                                lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) - (CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_JURO_CP").Value) + CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value))
                            End If
                            lbl_VlBaixado.Text = CDbl(lbl_VlBaixado.Text) - CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_PAGAMENTO_CP").Value)
                        End If
                    End If
                End If
                ' Formata_Campos runs after every click on a non-empty grid, whichever column was
                ' clicked.
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Gives two-decimal number format to the balance, fine and interest columns, and shades the
    ''' whole row when the delay is positive.
    ''' </summary>
    Private Sub dgv_Contas_AReceber_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Contas_AReceber.CellFormatting
        Try
            If dgv_Contas_AReceber.Columns(e.ColumnIndex).Name = "VL_SALDO" Then
                e.CellStyle.Format = "N2"
            End If

            If dgv_Contas_AReceber.Columns(e.ColumnIndex).Name = "VL_MULTA_MENSAL" Then
                e.CellStyle.Format = "N2"
            End If

            If dgv_Contas_AReceber.Columns(e.ColumnIndex).Name = "_VL_JUROS_MENSAL" Then
                e.CellStyle.Format = "N2"
            End If

            ' Example: a delay of "3" turns the row MistyRose. A delay of "0", a negative one, a
            ' blank or non-numeric text leaves the row's back colour as it was, because this
            ' handler never sets it back.
            If dgv_Contas_AReceber.Columns(e.ColumnIndex).Name = "NR_ATRASO_CR" Then
                If e.Value IsNot Nothing Then
                    If IsNumeric(e.Value.ToString()) Then
                        If CDbl(e.Value.ToString()) > 0 Then
                            dgv_Contas_AReceber.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a payable grid with rows starts the same write-off as the button, with Me
    ''' passed as the sender.
    ''' </summary>
    Private Sub dgv_Contas_APagar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Contas_APagar.DoubleClick
        Try
            If dgv_Contas_APagar.RowCount > 0 Then
                btn_Baixar_Click(Me, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the payable handler, an empty receivable grid resets all five total labels to 0
    ''' before it exits, including the fine label, which the payable side does not have.
    ''' </summary>
    Private Sub dgv_Contas_AReceber_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Contas_AReceber.CellContentClick
        Try
            If dgv_Contas_AReceber.RowCount <= 0 Then
                Me.lbl_VlSaldo_Selecionado.Text = 0
                Me.lbl_VlJuros_Selecionado.Text = 0
                Me.lbl_VlMulta_Selecionado.Text = 0
                Me.lbl_VlSaldo_Total_Selecionado.Text = 0
                Me.lbl_VlBaixado.Text = 0
                Exit Sub
            End If
            ' The same dirty-cell and EndEdit steps as the payable grid, so the value read below
            ' is the committed state.
            If dgv_Contas_AReceber.Columns(e.ColumnIndex).Name = "X_BAIXAR" Then
                If dgv_Contas_AReceber.IsCurrentCellDirty Then
                    dgv_Contas_AReceber.EndEdit()
                    Dim lUpRec As New OleDb.OleDbCommandBuilder
                    lUpRec = Nothing
                    Ds_Contas_AReceber.Tables(0).GetChanges()
                    ' A non-null value that converts to True counts as ticked here, and DBNull or
                    ' a false value counts as unticked. The payable grid instead needs the value
                    ' to equal 1 before it adds.
                    If IsDBNull(dgv_Contas_AReceber.CurrentRow.Cells("X_BAIXAR").Value) = False AndAlso CBool(dgv_Contas_AReceber.CurrentRow.Cells("X_BAIXAR").Value) Then
                        ' Example: saldo 200, juros 4 and multa 6 add 200, 4 and 6 to their own
                        ' labels and 210 to the overall total, but only when
                        ' Considera_Lancamento_Parcial_Receber(False) returns True.
                        If Considera_Lancamento_Parcial_Receber(False) = True Then
                            lbl_VlSaldo_Selecionado.Text = CDbl(lbl_VlSaldo_Selecionado.Text) + CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value)
                            lbl_VlJuros_Selecionado.Text = CDbl(lbl_VlJuros_Selecionado.Text) + CDbl(dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_MENSAL").Value)
                            lbl_VlMulta_Selecionado.Text = CDbl(lbl_VlMulta_Selecionado.Text) + CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_MULTA_MENSAL").Value)
                            lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) + (CDbl(dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_MENSAL").Value) + CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_MULTA_MENSAL").Value) + CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value))
                        End If
                        ' The received amount VL_RECEBIDO is added whether or not the
                        ' partial-launch branch ran.
                        lbl_VlBaixado.Text = CDbl(lbl_VlBaixado.Text) + CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_RECEBIDO").Value)
                    Else
                        If Considera_Lancamento_Parcial_Receber(False) = True Then
                            lbl_VlSaldo_Selecionado.Text = CDbl(lbl_VlSaldo_Selecionado.Text) - CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value)
                            lbl_VlJuros_Selecionado.Text = CDbl(lbl_VlJuros_Selecionado.Text) - CDbl(dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_MENSAL").Value)
                            lbl_VlMulta_Selecionado.Text = CDbl(lbl_VlMulta_Selecionado.Text) - CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_MULTA_MENSAL").Value)
                            lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) - (CDbl(dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_MENSAL").Value) + CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_MULTA_MENSAL").Value) + CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value))
                        End If
                        lbl_VlBaixado.Text = CDbl(lbl_VlBaixado.Text) - CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_RECEBIDO").Value)
                    End If
                End If
            End If
            ' This sits outside the column check, so any click on a grid with rows runs
            ' Formata_Campos.
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only shades overdue payable rows. The payable grid gets no number formats from this handler.
    ''' </summary>
    Private Sub dgv_Contas_APagar_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Contas_APagar.CellFormatting
        Try
            If dgv_Contas_APagar.Columns(e.ColumnIndex).Name = "NR_ATRASO_CP" Then
                If e.Value IsNot Nothing Then
                    If IsNumeric(e.Value.ToString()) Then
                        If CDbl(e.Value.ToString()) > 0 Then
                            dgv_Contas_APagar.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a receivable grid with rows forwards to btn_Baixar_Click, the same way as
    ''' the payable grid.
    ''' </summary>
    Private Sub dgv_Contas_AReceber_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Contas_AReceber.DoubleClick
        Try
            If dgv_Contas_AReceber.RowCount > 0 Then
                btn_Baixar_Click(Me, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the agenda form centred in the main MDI window. Before it opens, the form's name with
    ''' a _CR or _CP suffix is stored in Variaveis.frm_Nome, so the stored value shows which tab
    ''' made the request. Nothing happens when the grid is empty.
    ''' </summary>
    Private Sub mnu_AnotacoesNaAgenda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_AnotacoesNaAgenda.Click
        Select Case tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                If dgv_Contas_AReceber.RowCount > 0 Then
                    ' Receivable rows whose _X_CHEQUE is 1 cannot take notes, so the method shows
                    ' a warning and stops before frm_Nome is set. Payable rows have no such check.
                    If dgv_Contas_AReceber.CurrentRow.Cells("_X_CHEQUE").Value = 1 Then
                        MsgBox("Não é Possível Gerar Observações sobre um Lançamento de Cheques Recebidos!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                    Variaveis.frm_Nome = Me.Name & "_CR"
                    CentraMDIFilho(frm_Principal, frm_Agenda_Compromissos, 8)
                End If
            Case "Contas a Pagar"
                If dgv_Contas_APagar.RowCount > 0 Then
                    Variaveis.frm_Nome = Me.Name & "_CP"
                    CentraMDIFilho(frm_Principal, frm_Agenda_Compromissos, 8)
                End If
        End Select
    End Sub

End Class
