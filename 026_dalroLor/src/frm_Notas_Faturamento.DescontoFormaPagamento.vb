' Checks a sale's discount against the payment method typed in txt_FrPagto, using the limits
' stored for that method in TBL_FINANCEIRO_FORMAS_PAGAMENTO. The row is read once. Any discount is
' rejected when products plus services fall below the method's minimum sale value. When origem is
' 1, the discount is then filled from the suggested percentage. With X_Verifica_Valor set and no
' credit authorization yet, a discount over the maximum value, or the maximum percentage when no
' value limit exists, opens frm_Autoriza_Credito. Formata_Campos then reformats the fields.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' origem 1 (payment method typed) applies the method's suggested discount; origem 0 (discount
    ''' typed) only checks the limits.
    ''' The Pr_Desconto parameter hides the field of the same name, and it is ByVal. Assignments in
    ''' this method change only this call's copy.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(ByVal Pr_Desconto As String, Optional ByVal X_Verifica_Valor As Boolean = False, Optional ByVal origem As Integer = 0)
        Dim TbForma_Pagamento As ADODB.Recordset
        Dim Sql As String

        Try
            ' The code is put straight into the SQL text, so a non-numeric code ends the check
            ' here with no message.
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            ' Lets the status text paint before the query runs.
            Application.DoEvents()

            TbForma_Pagamento = New ADODB.Recordset
            With TbForma_Pagamento
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' Only methods flagged X_SOMENTE_VENDA = 1 match. Any other code returns no row,
                ' so no limit is applied.
                Sql = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO, PR_DESCONTO_SUGERIDO, VL_MINIMO_VENDA_PERMITIR_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ,
                                TbForma_Pagamento,
                                Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    ' The minimum-sale rule runs only when a minimum is configured and some
                    ' discount exists, either as a percentage or as a value.
                    If CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 AndAlso (CDbl(Pr_Desconto) > 0 Or CDbl(txt_VlDesconto.Text) > 0) Then

                        ' Example: products 80 plus services 15 give 95. Against a minimum of 100
                        ' that is lower, so the discount is cleared.
                        If Convert.ToDouble(ed_VlProdutos.Text) + Convert.ToDouble(ed_VlServicos.Text) < CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then
                            MsgBox("DESCONTO NÃO PERMITIDO!" & vbNewLine &
                                   "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" & vbNewLine &
                                   "Total Produtos/Serviços: " & Format((Convert.ToDouble(ed_VlProdutos.Text) + Convert.ToDouble(ed_VlServicos.Text)), "Standard") & vbNewLine &
                                   "Valor Mínimo de Venda: " & Format(CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), vbExclamation + vbOKOnly, My.Application.Info.Title)
                            Pr_Desconto = 0
                            Me.txt_VlDesconto.Text = 0
                            Formata_Campos()
                            ' This early exit closes the recordset itself because it skips the
                            ' close at the end.
                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        End If
                    End If

                    ' A suggested percentage of zero or less keeps whatever discount is already on
                    ' screen.
                    If origem = 1 AndAlso (CDbl(.Fields("PR_DESCONTO_SUGERIDO").Value) > 0) Then
                        Pr_Desconto = .Fields("PR_DESCONTO_SUGERIDO").Value

                        If CDbl(Pr_Desconto) > 0 Then
                            ' Only products form the base; services are left out. Example:
                            ' products 200.00 at 5% give 10.00.
                            txt_VlDesconto.Text = CDbl(ed_VlProdutos.Text) * (CDbl(Pr_Desconto) / 100)
                        Else
                            txt_VlDesconto.Text = 0
                        End If
                    End If

                    ' Once credit has been authorized, no maximum is checked again.
                    If Not X_Autorizou_Credito Then
                        If X_Verifica_Valor Then
                            ' The value limit wins: the percentage limit is looked at only when
                            ' the value limit is zero or less.
                            If CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then

                                If CDbl(txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) Then
                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                           "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, vbExclamation, My.Application.Info.Title)
                                    ' Marks this form's discount as the caller before the
                                    ' authorization dialog opens.
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    ' The flag is read again after the dialog, so its value at
                                    ' that point decides whether the discount stays.
                                    If Not X_Autorizou_Credito Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não está Autorizado para a Forma de Pagamento Atual.")
                                        txt_VlDesconto.Text = 0
                                        txt_VlDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto)
                                    End If
                                End If
                            ElseIf CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then

                                ' For origem 0 this is the percentage passed in; for origem 1 it
                                ' is the suggested percentage read above.
                                If CDbl(Pr_Desconto) > CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) Then
                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                           "Percentual Máximo de Desconto Configurado: " & TbForma_Pagamento.Fields("PR_MAXIMO_DESCONTO").Value, vbExclamation, My.Application.Info.Title)
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not X_Autorizou_Credito Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não está Autorizado para a Forma de Pagamento Atual.")
                                        Pr_Desconto = 0
                                        txt_VlDesconto.Text = 0
                                        txt_VlDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Runs whenever a row was found, whether or not any value changed.
                    Formata_Campos()
                End If
            End With
            TbForma_Pagamento.Close()
            TbForma_Pagamento = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On any failure the message goes to Trata_Erros and the status text is not set back
            ' to "Pronto.".
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
