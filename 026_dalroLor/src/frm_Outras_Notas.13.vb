' Handles the money side of a return invoice on this form: the balance still to be returned, and a
' cash advance for the amounts already received. CalculaSaldoADevolver subtracts a given balance
' and the freight values from the invoice total. GerarLancamentoCaixa first sums the grouped
' entries of the given cash launches and the payments already made on the billing launch. It then
' reads the wallet's rule into _baixarParcelaDevolucao and calls Gera_Adiantamento_Devolucao with
' an amount that depends on the return type and on the document type's freight flag. Afterwards it
' shows _codigoUltimaTransferencia in a message, which it expects Gera_Adiantamento_Devolucao to
' have set.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result is a Double boxed as Object. For example, with invoice total 1000, balance 300,
    ''' FOB freight 20 and invoice freight 50, a true flag gives 1000 - 300 - 20 = 680 and a false
    ''' flag gives 630.
    ''' </summary>
    Private Function CalculaSaldoADevolver(ByVal valorSaldo As Decimal, ByVal somaFreteAdiantamento As Boolean) As Object

        'Verifique se o tipo de documento calcula o frete do adiantamento

        '-Verdadeiro, o frete é calculado no adiantamento
        '-Falso o frete não é calculado no adiantamento

        'Se o parâmetro for verdadeiro o frete é calculado no pagamento parcial, logo não 
        'calcula o frete, senão o frete é calculado
        If somaFreteAdiantamento Then
            ' Only the FOB freight is taken off here, because the invoice freight is already
            ' counted in the advance.
            Return (CDbl(Me.ed_VlTotalNF.Text) - Convert.ToDouble(valorSaldo) -
                CDbl(Me.txt_VlFrete_FOB.Text))
        Else
            Return (CDbl(Me.ed_VlTotalNF.Text) - Convert.ToDouble(valorSaldo) -
                CDbl(Me.txt_VlFrete_NF.Text) - CDbl(Me.txt_VlFrete_FOB.Text))
        End If

    End Function

    Private Sub GerarLancamentoCaixa(ByVal Tipo_Devolucao_Cliente_Fornecedor As String, ByVal Cd_Tipo_Devolucao As String,
        Cod_Conta_Corrente_Devolucacao As String, ByVal codigoLancamento As List(Of Long))

        ' DoEvents lets the status bar repaint before the query below blocks the UI thread.
        frm_Principal.st_Status.Text = "Aguarde... Abrindo Lançameto Caixa."
        Application.DoEvents()
        Dim SQL As String
        Dim Rst_LC_Caixa As New ADODB.Recordset
        ' Launch codes 5 and 9 become "5,9", which is placed inside the IN list of the query.
        Dim strCodigoLancamento = String.Join(",", codigoLancamento)

        With Rst_LC_Caixa
            .ActiveConnection = CnBanco
            ' A client-side cursor lets RecordCount report the real row count, which the check
            ' further down relies on.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            SQL = String.Format("SELECT CD_CONTA_CORRENTE, CD_HISTORICO, SUM(VL_ENTRADA) AS VL_ENTRADA " +
                                 "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " +
                                 "WHERE CD_LANCAMENTO in({0}) group by CD_CONTA_CORRENTE, CD_HISTORICO", strCodigoLancamento)
            ' Passes the current method and form names along with the query when opening the
            ' recordset.
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_LC_Caixa, SQL)
            SQL = String.Empty
            ' With no billing launch typed, payments already made count as 0. Otherwise it adds up
            ' the payable payments from collection wallet titles for that launch code.
            Dim valorEntrAdiantamento = If(String.IsNullOrEmpty(ed_Lancamento_Faturamento.Text), 0, New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(
                          Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.TituloCarteiraCobranca,
                          Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Pagar, CInt(ed_Lancamento_Faturamento.Text)).CalcularValorPagamentos())
            ' Takes the first document type whose code matches the text in txt_TipoDoc.
            Dim Tipo_Documento = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.TipoDocumento)(
                               Function(x) x.Codigo = CDbl(txt_TipoDoc.Text)).
                               FirstOrDefault()

            ' Only return types 1 and 2 read the wallet rule. For any other type,
            ' _baixarParcelaDevolucao keeps whatever value it already had on the form.
            Dim codesComCFOPTipoDevolucao As New List(Of Integer)
            codesComCFOPTipoDevolucao.Add(1)
            codesComCFOPTipoDevolucao.Add(2)
            If (codesComCFOPTipoDevolucao.Contains(Tipo_Documento.CodigoTipoDevolucao)) AndAlso
                    Not String.IsNullOrEmpty(ed_Lancamento_Faturamento.Text) Then

                ' The billing launch code is used as the code of the sale invoice.
                Dim notaFiscalVenda = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal)(
                            Function(x) x.Codigo = CDbl(ed_Lancamento_Faturamento.Text)).FirstOrDefault()

                ' The wallet is found through the sale invoice's wallet code.
                Dim carteira = Me._contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Financeiro.Carteira)(Function(x) x.Codigo = notaFiscalVenda.CodigoCarteira).
                    FirstOrDefault()


                ' If no wallet is found, installments are treated as not to be settled.
                _baixarParcelaDevolucao = If(carteira IsNot Nothing, carteira.BaixarParcelaDevolucao,
                    False)
            End If

            'Soma o total do financeiro do lançamento de devolução
            If .RecordCount > 0 Then
                ' Set only when an advance is generated, and it controls the confirmation message
                ' further down.
                Dim Transferencia As Boolean = False
                Dim Valor_Financeiro_NF_Venda As Double = 0
                ' The rows of the grouped result are added up, one sum per account and history
                ' pair.
                Do While Not .EOF
                    ' Groups of 400 and 250 give a financial total of 650.
                    Valor_Financeiro_NF_Venda += CDbl(.Fields("VL_ENTRADA").Value)
                    .MoveNext()
                Loop

                'Verifica o lançamento de devolução de cliente para fazer a diferença do valor do 
                'documento como valor financeiro

                'Verifica se é devolução de cliente ou fornecedor
                If CDbl(Cd_Tipo_Devolucao) = 1 Then
                    'Verifica se a carteira configurada deixa baixar parcela

                    If Me._baixarParcelaDevolucao Then

                        'verifique se o tipo de documento calcula o frete do adiantamento

                        '-Verdadeiro, o frete é calculado no adiantamento
                        '-Falso o frete não é calculado no adiantamento

                        'Se o parâmetro for verdadeiro o frete é calculado no pagamento parcial, logo não 
                        'calcula o frete, senão o frete é calculado
                        If CBool(BUSCA_CAMPO_TABELA(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name,
                             "X_SOMA_FRETE_ADIANTAMENTO", "TBL_TIPO_DOCUMENTOS",
                             "CD_TIPODOCUMENTO = " & CLng(txt_TipoDoc.Text), "", "")) Then
                            'Gera o adiantamento
                            Call Gera_Adiantamento_Devolucao(strCodigoLancamento, (Valor_Financeiro_NF_Venda + valorEntrAdiantamento) - CDbl(Me.txt_VlFrete_FOB.Text), "",
                                                             Cod_Conta_Corrente_Devolucacao, "", True, Tipo_Devolucao_Cliente_Fornecedor)
                            ' For a customer return, the amount just passed is the financial total
                            ' plus payments already made, minus FOB freight. For example, 650 +
                            ' 100 - 20 = 730.
                            Transferencia = True
                        Else
                            'Gera o adiantamento
                            Call Gera_Adiantamento_Devolucao(strCodigoLancamento, (Valor_Financeiro_NF_Venda + valorEntrAdiantamento) - CDbl(Me.txt_VlFrete_NF.Text) - CDbl(Me.txt_VlFrete_FOB.Text), "",
                                                             Cod_Conta_Corrente_Devolucacao, "", True, Tipo_Devolucao_Cliente_Fornecedor)
                            ' This branch also takes off the invoice freight, so with invoice
                            ' freight 50 the same figures give 680.
                            Transferencia = True
                        End If
                    Else
                        ' The financial total is shown both as the invoice value and as the
                        ' difference, because nothing was settled.
                        MsgBox("O lançamento: " + Me.txt_Codigo.Text + " possui uma carteira configurada para não baixar parcela na devolução!" & vbNewLine &
                               "Valor Nota Fiscal de Venda:   " & Format(Valor_Financeiro_NF_Venda, "Standard") &
                               vbNewLine & "Valor Financeiro Baixado:   0,00" & vbNewLine &
                               "Total Diferença:   " & Format(Valor_Financeiro_NF_Venda, "Standard"), MsgBoxStyle.Information,
                               My.Application.Info.Title)
                    End If
                Else

                    ' For return types other than 1, the advance is based on the invoice total
                    ' rather than on the financial sum.
                    If Me._baixarParcelaDevolucao Then
                        ' The freight flag is read again from the document type table. For
                        ' example, a total of 1000 with FOB freight 20 gives 980, or 930 when
                        ' invoice freight 50 is also taken off.
                        If CBool(BUSCA_CAMPO_TABELA(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "X_SOMA_FRETE_ADIANTAMENTO",
                             "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & CLng(txt_TipoDoc.Text), "", "")) Then
                            'Gera o adiantamento
                            Call Gera_Adiantamento_Devolucao(strCodigoLancamento, CDbl(ed_VlTotalNF.Text) - CDbl(Me.txt_VlFrete_FOB.Text), "",
                                                             Cod_Conta_Corrente_Devolucacao, "", True, Tipo_Devolucao_Cliente_Fornecedor)
                            Transferencia = True
                        Else
                            'Gera o adiantamento
                            Call Gera_Adiantamento_Devolucao(strCodigoLancamento, CDbl(ed_VlTotalNF.Text) - CDbl(Me.txt_VlFrete_NF.Text) - CDbl(Me.txt_VlFrete_FOB.Text), "",
                                                             Cod_Conta_Corrente_Devolucacao, "", True, Tipo_Devolucao_Cliente_Fornecedor)
                            Transferencia = True
                        End If
                    Else
                        ' Same notice as in the customer branch, using the same financial total.
                        MsgBox("O lançamento: " + Me.txt_Codigo.Text + " possui uma carteira configurada para não baixar parcela na devolução!" & vbNewLine &
                               "Valor Nota Fiscal de Venda:   " & Format(Valor_Financeiro_NF_Venda, "Standard") &
                               vbNewLine & "Valor Financeiro Baixado:   0,00" & vbNewLine &
                               "Total Diferença:   " & Format(Valor_Financeiro_NF_Venda, "Standard"), MsgBoxStyle.Information,
                               My.Application.Info.Title)
                    End If
                End If

                ' No message appears here unless one of the four advance calls ran.
                If Transferencia Then
                    If Me._baixarParcelaDevolucao Then
                        ' Shows the transfer code read from the form field after the advance was
                        ' generated.
                        MsgBox("Foi Gerado um Lançamento de Adiantamento em Transferência entre Contas Correntes," & vbNewLine &
                          "referente a Nota Fiscal de Devolução Atual!" & vbNewLine &
                          "Código Transferência: " + CStr(Me._codigoUltimaTransferencia), MsgBoxStyle.Information,
                           My.Application.Info.Title)
                    Else
                        MsgBox("O lançamento: " + Me.txt_Codigo.Text + " possui uma carteira configurada para não baixar parcela na devolução!" & vbNewLine &
                          "Valor Nota Fiscal de Venda:  " & Format(Valor_Financeiro_NF_Venda, "Standard") &
                          vbNewLine & "Valor Financeiro Baixado:   0,00" & vbNewLine &
                          "Total Diferença:  " & Format(Valor_Financeiro_NF_Venda, "Standard"), MsgBoxStyle.Information,
                           My.Application.Info.Title)
                    End If

                End If
            End If

            ' A State of 1 means the recordset is open, so it is closed only in that case.
            If .State = 1 Then .Close()
        End With

        ' Drops the recordset reference once the work is finished.
        Rst_LC_Caixa = Nothing

    End Sub
End Class
