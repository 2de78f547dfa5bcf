' Looks up the maximum discount value and percentage for the payment method typed on
' frm_Notas_Faturamento, then either fills this screen's discount fields or checks the discount
' the user typed against those limits. The two optional flags choose the mode. With both False the
' percentage comes from the payment method and the value is derived from it. Either flag checks
' the typed value or percentage instead. A limit that is exceeded opens frm_Autoriza_Credito, and
' the shared X_Autorizou_Credito flag, read after that screen returns, decides whether the
' discount stays or is reset to zero.
Imports ADODB

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False, Optional X_Verifica_Percentual As Boolean = False)

        Try

            ' Without a numeric payment method nothing is read and the status bar keeps its
            ' previous text.
            If Not IsNumeric(frm_Notas_Faturamento.txt_FrPagto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            Application.DoEvents()

            Dim TbFrPagto As Recordset

            TbFrPagto = New Recordset

            Dim Sql_Aux As String = ""

            With TbFrPagto
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The recordset is new, so this close only matters if Abrir_RecordSet is ever
                ' handed an already opened object.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                Sql_Aux = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO " &
                          "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                          "WHERE CD_FORMA_PAGAMENTO = " & frm_Notas_Faturamento.txt_FrPagto.Text &
                          " AND (X_SOMENTE_VENDA = 1)"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFrPagto, Sql_Aux)
                Sql_Aux = String.Empty

                ' With no row (unknown code, or a method without X_SOMENTE_VENDA = 1) the discount
                ' fields keep their values and Formata_Campos is not called.
                If .RecordCount > 0 Then

                    If Not X_Verifica_Valor And Not X_Verifica_Percentual Then

                        txt_PrDesconto.Text = .Fields("PR_MAXIMO_DESCONTO").Value

                        If CType(txt_PrDesconto.Text, Double) > 0 Then
                            ' Example: total 200 and percentage 5 give 200 * (5 / 100) = 10 as the
                            ' discount value.
                            txt_VlDesconto.Text = CType(ed_VlTotal.Text, Double) * (CType(txt_PrDesconto.Text, Double) / 100)
                        Else
                            txt_VlDesconto.Text = 0
                        End If

                    End If

                    ' When credit was already authorized, both limit checks are skipped, so one
                    ' approval covers later checks until the flag is cleared elsewhere.
                    If Not X_Autorizou_Credito Then
                        If X_Verifica_Valor Then
                            ' A maximum of zero or less means the method sets no value limit.
                            If CType(.Fields("VL_MAXIMO_DESCONTO").Value, Double) > 0 Then
                                If CType(txt_VlDesconto.Text, Double) > CType(.Fields("VL_MAXIMO_DESCONTO").Value, Double) Then
                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                           "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                    ' frm_Chamou tells the authorization screen which screen and
                                    ' purpose it is serving.
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not X_Autorizou_Credito Then
                                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        ' Both fields are zeroed together so percentage and value
                                        ' never disagree after a refusal.
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_VlDesconto.Focus()
                                    Else
                                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If

                        If X_Verifica_Percentual Then
                            If CType(.Fields("PR_MAXIMO_DESCONTO").Value, Double) > 0 Then
                                ' Example: a configured maximum of 10 and a typed 12 open the
                                ' authorization screen; a typed 10 passes.
                                If CType(txt_PrDesconto.Text, Double) > CType(.Fields("PR_MAXIMO_DESCONTO").Value, Double) Then
                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                           "Percentual Máximo de Desconto Configurado: " & .Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not X_Autorizou_Credito Then
                                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_PrDesconto.Focus()
                                    Else
                                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Runs whenever a row was found, in every mode, so the fields are reformatted
                    ' after any change above.
                    Call Formata_Campos()

                End If

                .Close()
                TbFrPagto = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
