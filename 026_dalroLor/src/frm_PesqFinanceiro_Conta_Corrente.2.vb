' Copies the account codes of the selected rows in the account search grid into a field on the
' form that opened the search, then closes the search. Multi_Selecao reads Variaveis.frm_Chamou to
' choose the target form and text box. It joins each selected row's CD_CONTA_CORRENTE value with
' semicolons and removes the trailing separator. It then passes an empty message to Provider_Erro
' for that box, sends a TAB keystroke and closes. The caller must set frm_Chamou before this runs.
' Exceptions go to Procedures.Trata_Erros together with the method name.
Partial Public Class frm_PesqFinanceiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Case repeats the same steps for a different target box, so a change to the pattern has
    ''' to be made in all six branches.
    ''' </summary>
    Private Sub Multi_Selecao()

        Try

            Dim i As Integer = 0

            ' With an empty grid nothing is written and the search form stays open.
            If dgv_Pesquisa.RowCount > 0 Then

                st_Pesquisa.Text = "Aguarde... Selecionando Dados."

                ' The value of frm_Chamou does not always match the target form.
                ' "frm_Rel_Financeiro_Saida" and "frm_Rel_Financeiro" both write to
                ' frm_Rel_Financeiro, in different boxes. An unmatched value writes nothing, but
                ' the form still closes.
                Select Case Variaveis.frm_Chamou
                    Case "frm_Financeiro_Saldos_Conta_Corrente"

                        ' Clearing first makes the new selection replace any earlier codes instead
                        ' of being appended to them.
                        frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text = ""

                        ' Codes are collected in row index order, not in the order the rows were
                        ' clicked. For example, selected rows 0 and 2 with codes 5 and 9 give
                        ' "5;9;".
                        For i = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(i).Selected = True Then
                                frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text = frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA_CORRENTE").Value & ";"
                                ' The label is set once for every selected row, so it reads
                                ' "SELEÇÃO MULTIPLA" even when only one row is selected.
                                frm_Financeiro_Saldos_Conta_Corrente.lbl_Conta_Corrente.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next

                        ' Keeps all but the last character, which removes the final separator:
                        ' "5;9;" becomes "5;9". If no row is selected, the text is empty and the
                        ' length argument is -1, so Mid raises an exception. The catch block then
                        ' reports it and the form stays open.
                        frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text = Mid(frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text, 1, Len(frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text) - 1)
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' The keystroke is queued before Me.Close runs, so focus moves on after
                        ' the code has been filled in.
                        SendKeys.Send("{TAB}")

                    Case "frm_Rel_Financeiro_Saida"

                        ' Same steps as the first branch, applied to the box for the outgoing side
                        ' of the financial report.
                        frm_Rel_Financeiro.txt_Conta_Corrente_Saida.Text = ""

                        For i = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(i).Selected = True Then
                                frm_Rel_Financeiro.txt_Conta_Corrente_Saida.Text = frm_Rel_Financeiro.txt_Conta_Corrente_Saida.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA_CORRENTE").Value & ";"
                                frm_Rel_Financeiro.lbl_Conta_Corrente_Saida.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next

                        frm_Rel_Financeiro.txt_Conta_Corrente_Saida.Text = Mid(frm_Rel_Financeiro.txt_Conta_Corrente_Saida.Text, 1, Len(frm_Rel_Financeiro.txt_Conta_Corrente_Saida.Text) - 1)
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Conta_Corrente_Saida, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    ' Same form as the previous branch, but this branch fills the general account
                    ' box and its label.
                    Case "frm_Rel_Financeiro"

                        frm_Rel_Financeiro.txt_Conta_Corrente.Text = ""

                        For i = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(i).Selected = True Then
                                frm_Rel_Financeiro.txt_Conta_Corrente.Text = frm_Rel_Financeiro.txt_Conta_Corrente.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA_CORRENTE").Value & ";"
                                frm_Rel_Financeiro.lbl_Conta_Corrente.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next

                        frm_Rel_Financeiro.txt_Conta_Corrente.Text = Mid(frm_Rel_Financeiro.txt_Conta_Corrente.Text, 1, Len(frm_Rel_Financeiro.txt_Conta_Corrente.Text) - 1)
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Baixa_Titulos"

                        frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text = ""

                        For i = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(i).Selected = True Then
                                frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text = frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA_CORRENTE").Value & ";"
                                frm_Financeiro_Baixa_Titulos.lbl_Conta_Corrente.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next

                        frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text = Mid(frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text, 1, Len(frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text) - 1)
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    Case "frm_Rel_Contabil"

                        frm_Rel_Contabil.txt_Conta_Corrente.Text = ""

                        For i = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(i).Selected = True Then
                                frm_Rel_Contabil.txt_Conta_Corrente.Text = frm_Rel_Contabil.txt_Conta_Corrente.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA_CORRENTE").Value & ";"
                                frm_Rel_Contabil.lbl_Conta_Corrente.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next

                        frm_Rel_Contabil.txt_Conta_Corrente.Text = Mid(frm_Rel_Contabil.txt_Conta_Corrente.Text, 1, Len(frm_Rel_Contabil.txt_Conta_Corrente.Text) - 1)
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                    ' The caller key ends in "_ContaCorrente", while the box filled belongs to
                    ' frm_Financeiro_Manutencao.
                    Case "frm_Financeiro_Manutencao_ContaCorrente"

                        frm_Financeiro_Manutencao.txt_Conta_Corrente.Text = ""

                        For i = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(i).Selected = True Then
                                frm_Financeiro_Manutencao.txt_Conta_Corrente.Text = frm_Financeiro_Manutencao.txt_Conta_Corrente.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA_CORRENTE").Value & ";"
                                frm_Financeiro_Manutencao.lbl_Conta_Corrente.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next

                        frm_Financeiro_Manutencao.txt_Conta_Corrente.Text = Mid(frm_Financeiro_Manutencao.txt_Conta_Corrente.Text, 1, Len(frm_Financeiro_Manutencao.txt_Conta_Corrente.Text) - 1)
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Manutencao.txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")

                End Select

                ' The form closes after any Case, including an unmatched one, but only when the
                ' grid had rows and no exception occurred.
                Me.Close()

            End If

        Catch ex As Exception

            ' The error is reported with the method name and this form's name and is not rethrown,
            ' so the caller continues normally.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
