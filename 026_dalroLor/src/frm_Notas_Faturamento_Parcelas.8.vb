' Builds the installment rows of a billing entry from the payment intervals the user types, and
' writes each row to the database through CnBanco. It starts from the header total, takes off
' retentions, adds a surcharge rate, and takes off other amounts according to flags read from the
' payment-form record. It splits the rest evenly over the intervals and spreads the leftover cents
' over the first installments. It stops early if the grid already has rows, the payment-form code
' is not numeric, the total is zero or the intervals are invalid. It ends by calling
' Carrega_Totais_Parcelas, and any exception goes to Trata_Erros.
Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Parcelas_Digitadas()

        Try
            Dim xRs As ADODB.Recordset

            Dim xVl_Principal, xVl_Ajuste, xPerc_Ult_Parc_Principal As Double
            Dim xP_Somada, xTx_Acr_Adesao, xTx_Retencoes, xIntervalos(), xIntervalos_Digitados, ComSQL As String

            Dim yRs As ADODB.Recordset

            Dim xAdesao_Digitada, xytMsg, xDeduz_Retencoes As Boolean
            Dim xVl_Total As Double
            Dim xVl_Soma, xVl_Diferenca As String

            Dim xL_015, xL_016, xL_017 As Boolean
            Dim xVl_ST_Retencao As String
            Dim xPerc_Digitado As String

            ' Rows already in the grid mean installments exist, so none are generated again and no
            ' rows are duplicated.
            If dgv_Detalhamento.RowCount > 0 Then
                Exit Sub
            End If

            If IsNumeric(ed_FrPagto.Text) Then
            Else
                Exit Sub
            End If

            ' CDbl throws on non-numeric header text, and that exception ends up in the Catch
            ' block below.
            xVl_Total = CDbl(Dados_Cabecalho.Vl_Total.Text)

            If xVl_Total = 0 Then

                Dim xMsg As Microsoft.VisualBasic.MsgBoxResult = MsgBox(Mensagens(580890), MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub

            End If

            Dim xPerc_Base_Principal As Double = 0
            xVl_ST_Retencao = ""

            xAdesao_Digitada = False : xytMsg = False : xDeduz_Retencoes = False : xL_015 = False

            frm_Principal.st_Status.Text = Mensagens(1391429)
            Application.DoEvents()

            ' Boolean from a single-field lookup filtered by the entity code; it is tested
            ' together with xytMsg to decide which retention path applies.
            xAdesao_Digitada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Mensagens(222763), Mensagens(112028), Mensagens(65527) & Dados_Cabecalho.Cod_Entidade.Text)

            st_Status.Text = Mensagens(1561202)
            Application.DoEvents()

            ' xTx_Retencoes is a String holding CStr(False), so the later "If xTx_Retencoes" tests
            ' stay false unless the payment-form record supplies a true value.
            xP_Somada = "" : xTx_Acr_Adesao = "" : xTx_Retencoes = CStr(False) : xL_016 = False : xL_017 = False

            frm_Principal.st_Status.Text = Mensagens(1391528)
            Application.DoEvents()

            ' yRs and xRs reference the same recordset, and the client cursor lets RecordCount be
            ' read right after opening.
            yRs = New ADODB.Recordset : xRs = yRs
            xRs.ActiveConnection = CnBanco
            xRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ComSQL = Mensagens(1557360) + ed_FrPagto.Text + Mensagens(5182)

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, yRs, ComSQL)

            ComSQL = String.Empty

            ' With no matching payment-form row, every flag keeps the default set above and
            ' xP_Somada stays empty until the numeric fallback below.
            If xRs.RecordCount > 0 Then

                xP_Somada = xRs.Fields(Mensagens(1392241)).Value
                xTx_Acr_Adesao = xRs.Fields(Mensagens(1392284)).Value
                xL_016 = xRs.Fields(Mensagens(1392327)).Value
                xL_017 = xRs.Fields(Mensagens(1392372)).Value
                xTx_Retencoes = xRs.Fields(Mensagens(580806)).Value

                xytMsg = xRs.Fields(Mensagens(1392423)).Value

                xDeduz_Retencoes = xRs.Fields(Mensagens(1392480)).Value
                xL_015 = xRs.Fields(Mensagens(1392559)).Value


            End If

            yRs.Close() : yRs = Nothing : xRs = Nothing


            ' Header retentions are deducted only when adesão was not typed and the xytMsg flag is
            ' set; otherwise xVl_ST_Retencao falls back to Mensagens(2219).
            If Not xAdesao_Digitada And xytMsg Then

                xVl_ST_Retencao = Dados_Cabecalho.Vl_Retencoes.Text

            End If

            If Not IsNumeric(xVl_ST_Retencao) Then
                xVl_ST_Retencao = Mensagens(2219)
            End If


            If xVl_Total > 0 Then xVl_Total = xVl_Total - CDbl(xVl_ST_Retencao)
            If Not IsNumeric(xP_Somada) Then
                xP_Somada = Mensagens(2219)
            End If

            If Not IsNumeric(xTx_Acr_Adesao) Then
                xTx_Acr_Adesao = Mensagens(2219)
            End If

            ' Percentage surcharge on the net total, for example 100 with rate 5 becomes 105.
            If xTx_Acr_Adesao > 0 Then
                xVl_Total = xVl_Total + (xVl_Total * CDbl(xTx_Acr_Adesao) / 100)
            End If

            ' Product retentions come off only when neither flag above applies and the payment
            ' form asks for deduction. If the header holds no product retention, two summed fields
            ' of the entry's lines are subtracted instead.
            If Not xAdesao_Digitada And Not xytMsg Then

                If xDeduz_Retencoes Then
                    If CDbl(Me.Dados_Cabecalho.Vl_Retencoes_Produtos.Text) > 0 Then
                        frm_Principal.st_Status.Text = Mensagens(1392608)
                        Application.DoEvents()

                        xVl_Total = xVl_Total - CDbl(Me.Dados_Cabecalho.Vl_Retencoes_Produtos.Text)
                    Else


                        frm_Principal.st_Status.Text = Mensagens(1392703)
                        Application.DoEvents()

                        xVl_Soma = Sum_Campo_Tabela(Mensagens(533784), Mensagens(105360), Mensagens(105403) & Dados_Cabecalho.Cod_Lancamento.Text)

                        If Not IsNumeric(xVl_Soma) Then
                            xVl_Soma = Mensagens(2219)
                        End If

                        frm_Principal.st_Status.Text = Mensagens(1392784)
                        Application.DoEvents()

                        xVl_Diferenca = Sum_Campo_Tabela(Mensagens(533797), Mensagens(105360), Mensagens(105403) & Dados_Cabecalho.Cod_Lancamento.Text)

                        If Not IsNumeric(xVl_Diferenca) Then
                            xVl_Diferenca = Mensagens(2219)
                        End If

                        xVl_Total = xVl_Total - CDbl(xVl_Soma)
                        xVl_Total = xVl_Total - CDbl(xVl_Diferenca)

                    End If

                End If

            End If

            ' The interval text must be numeric once the separators are removed, so letters or
            ' stray symbols are rejected before splitting.
            xIntervalos_Digitados = Replace(txt_Intervalos_Pagamento.Text, Mensagens(8041), "")

            If Not IsNumeric(xIntervalos_Digitados) Then

                MsgBox(Mensagens(1561299), MsgBoxStyle.Exclamation, My.Application.Info.Title)

                If txt_Intervalos_Pagamento.Enabled Then
                    txt_Intervalos_Pagamento.Focus()
                End If

                Exit Sub

            Else

                ' Each element is a day offset that is later added to the emission date, and the
                ' element count is the number of installments.
                xIntervalos = Split(txt_Intervalos_Pagamento.Text, Mensagens(8041))

                ' IPI, ICMS ST and freight are kept out of the even split only when there is more
                ' than one installment; they are written separately after the loop.
                If xIntervalos.Length > 1 Then

                    If xL_016 And CDbl(Dados_Cabecalho.Vl_IPI.Text) > 0 Then xVl_Total = xVl_Total - CDbl(Dados_Cabecalho.Vl_IPI.Text)
                    If xL_017 And CDbl(Dados_Cabecalho.Vl_ICMS_ST.Text) > 0 Then xVl_Total = xVl_Total - CDbl(Dados_Cabecalho.Vl_ICMS_ST.Text)
                    If xL_015 And CDbl(Dados_Cabecalho.Vl_Frete.Text) > 0 Then xVl_Total = xVl_Total - CDbl(Dados_Cabecalho.Vl_Frete.Text)

                End If

                If xVl_Total > 0 Then

                    ' The even share is cut off two characters after the Mensagens(37231) marker
                    ' in its formatted text. xVl_Ajuste is the leftover in hundredths: for 100
                    ' over 3, if the share comes out as 33.33, the leftover is 0.01 and xVl_Ajuste
                    ' is 1.
                    xVl_Principal = Format((xVl_Total / xIntervalos.Length), Mensagens(581196))
                    xVl_Principal = Strings.Left(xVl_Principal, InStr(1, Format(xVl_Principal, Mensagens(34540)), Mensagens(37231)) + 2)

                    xVl_Ajuste = Format((xVl_Total - (xVl_Principal * xIntervalos.Length)), Mensagens(581196))
                    xVl_Ajuste = Int(xVl_Ajuste * 100)

                End If

                ' With retention mode on, the first installment is a typed percentage of the total
                ' instead of an even share. For example, 30% of 1000 gives 300.
                If xTx_Retencoes Then
                    xPerc_Digitado = InputBox(Mensagens(581205), Mensagens(581272))
                    If Not IsNumeric(xPerc_Digitado) Then
                        Dim xMsg As Microsoft.VisualBasic.MsgBoxResult = MsgBox(Mensagens(581319), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    xPerc_Base_Principal = Format(CDbl(xPerc_Digitado), Mensagens(34540))

                    xVl_Principal = xVl_Total * (Format(CDbl(xPerc_Base_Principal), Mensagens(34540)) / 100)

                    xVl_Principal = Format(CDbl(xVl_Principal), Mensagens(34540))
                End If

                ' A zero or negative principal, for example because deductions used up the total,
                ' skips generation and shows the message at the end.
                If xVl_Principal > 0 Then

                    For xInt = 0 To (xIntervalos.Length - 1)

                        st_Status.Text = Mensagens(580941)
                        Application.DoEvents()

                        ' On the second pass, in retention mode, the first installment is removed
                        ' from the total and the share is recomputed over the remaining
                        ' installments. For example, 700 left over 2 installments gives 350 each.
                        If xTx_Retencoes Then

                            If xInt = 1 Then
                                If xVl_Total > 0 Then
                                    xVl_Total = xVl_Total - xVl_Principal
                                    xVl_Principal = Format((xVl_Total / (xIntervalos.Length - 1)), Mensagens(581196))
                                    xVl_Principal = Strings.Left(xVl_Principal, InStr(1, Format(xVl_Principal, Mensagens(34540)), Mensagens(37231)) + 2)
                                    xVl_Ajuste = Format((xVl_Total - (xVl_Principal * (xIntervalos.Length - 1))), Mensagens(581196))
                                    xVl_Ajuste = Int(xVl_Ajuste * 100)
                                End If
                            End If
                        End If

                        ' Adds one cent to each of the first xVl_Ajuste installments. With an
                        ' adjustment of 1 over 3 installments, they become 33.34, 33.33 and 33.33.
                        ' A negative adjustment takes cents off the first installments the same
                        ' way.
                        If xVl_Ajuste > 0 Then
                            If xVl_Ajuste >= xInt + 1 Then
                                xPerc_Ult_Parc_Principal = 0.01
                            Else
                                xPerc_Ult_Parc_Principal = 0.0
                            End If

                        ElseIf xVl_Ajuste < 0 Then

                            If xVl_Ajuste * -1 >= xInt + 1 Then
                                xPerc_Ult_Parc_Principal = -0.01
                            Else
                                xPerc_Ult_Parc_Principal = 0.0

                            End If
                        End If

                        ' In retention mode, the second installment takes the whole remaining
                        ' difference instead of the single cent.
                        If xTx_Retencoes Then
                            If xInt = 1 Then
                                If xVl_Total >= (xVl_Principal * (xIntervalos.Length - 1)) Then
                                    xPerc_Ult_Parc_Principal = Format((xVl_Total - (xVl_Principal * (xIntervalos.Length - 1))), Mensagens(581196))
                                End If
                            End If
                        End If

                        ' With a numeric currency code and a positive exchange rate, the insert
                        ' also stores the installment value divided by the rate. Every value
                        ' includes the xP_Somada amount added to each installment.
                        If IsNumeric(Dados_Cabecalho.Cod_Moeda.Text) And CDbl(Dados_Cabecalho.Vl_Cotacao.Text) > 0 Then
                            CnBanco.Execute(Mensagens(1561392) & ed_Lancamento.Text & Mensagens(22556) & Codigo_Usuario & _
                                            Mensagens(22556) & Codigo_Usuario & Mensagens(22556) & Dados_Cabecalho.Cod_Carteira.Text & _
                                            Mensagens(22556) & (xInt + 1) & Mensagens(582289) & Format(Busca_DataHora_Servidor(4), Mensagens(582332)) & Mensagens(582371) & Format(CDate(Dados_Cabecalho.Dt_Emissao.Text).AddDays(xIntervalos(xInt)), Mensagens(175301)) & Mensagens(582441) & _
                                            Replace(CStr(xVl_Principal + xPerc_Ult_Parc_Principal + CDbl(xP_Somada)), Mensagens(37231), Mensagens(8038)) & Mensagens(22556) & Replace(CStr(((xVl_Principal) + xPerc_Ult_Parc_Principal + CDbl(xP_Somada)) / CDbl(Dados_Cabecalho.Vl_Cotacao.Text)), Mensagens(37231), Mensagens(8038)) & Mensagens(5182))
                        Else

                            CnBanco.Execute(Mensagens(1562534) & ed_Lancamento.Text & Mensagens(22556) & Codigo_Usuario & _
                                            Mensagens(22556) & Codigo_Usuario & Mensagens(22556) & Dados_Cabecalho.Cod_Carteira.Text & _
                                            Mensagens(22556) & (xInt + 1) & Mensagens(582289) & Format(Busca_DataHora_Servidor(4), Mensagens(582332)) & Mensagens(582371) & Format(CDate(Dados_Cabecalho.Dt_Emissao.Text).AddDays(xIntervalos(xInt)), Mensagens(175301)) & Mensagens(582441) & _
                                            Replace(CStr(xVl_Principal + xPerc_Ult_Parc_Principal + CDbl(xP_Somada)), Mensagens(37231), Mensagens(8038)) & Mensagens(5182))
                        End If

                        st_Status.Text = Mensagens(1563504)
                        Application.DoEvents()

                        ' Records the typed interval text against this installment number of the
                        ' entry.
                        CnBanco.Execute(Mensagens(1563589) & txt_Intervalos_Pagamento.Text & Mensagens(1398429) & _
                                        ed_Lancamento.Text & Mensagens(851494) & CStr(xInt + 1))

                    Next

                    ' Each flagged tax or freight value is written with the same command prefix
                    ' and the entry code, using the amount that was left out of the split above.
                    If xIntervalos.Length > 1 Then

                        If xL_016 And CDbl(Dados_Cabecalho.Vl_IPI.Text) > 0 Then
                            frm_Principal.st_Status.Text = Mensagens(1396712)
                            Application.DoEvents()

                            CnBanco.Execute(Mensagens(1396833) & Replace(CDbl(CStr(Dados_Cabecalho.Vl_IPI.Text)), Mensagens(37231), Mensagens(8038)) & Mensagens(33273) & ed_Lancamento.Text & Mensagens(1396979))
                        End If


                        If xL_017 And CDbl(Dados_Cabecalho.Vl_ICMS_ST.Text) > 0 Then
                            frm_Principal.st_Status.Text = Mensagens(1397018)
                            Application.DoEvents()

                            CnBanco.Execute(Mensagens(1396833) & Replace(CDbl(CStr(Dados_Cabecalho.Vl_ICMS_ST.Text)), Mensagens(37231), Mensagens(8038)) & Mensagens(33273) & ed_Lancamento.Text & Mensagens(1396979))
                        End If

                        If xL_015 And CDbl(Dados_Cabecalho.Vl_Frete.Text) > 0 Then
                            frm_Principal.st_Status.Text = Mensagens(1397148)
                            Application.DoEvents()

                            CnBanco.Execute(Mensagens(1396833) & Replace(CDbl(CStr(Dados_Cabecalho.Vl_Frete.Text)), Mensagens(37231), Mensagens(8038)) & Mensagens(33273) & ed_Lancamento.Text & Mensagens(1396979))
                        End If
                    End If

                Else
                    Dim xMsg As Microsoft.VisualBasic.MsgBoxResult = MsgBox(Mensagens(583236), MsgBoxStyle.Critical, My.Application.Info.Title)
                End If

            End If

            ' Clears the working values before the installment totals are reloaded from the
            ' database.
            xVl_Principal = 0
            xVl_Ajuste = 0
            xPerc_Ult_Parc_Principal = 0

            Call Carrega_Totais_Parcelas()

            st_Status.Text = Mensagens(7059)

        Catch ex As Exception
            ' The message passed on holds the exception text and the method name, together with
            ' the form name.
            Call Trata_Erros(ex.Message & Mensagens(5279) & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
End Class
