' Builds an order's installment rows in ParcelasPedidos from the slash-separated day intervals
' typed on this form. The order total, dates, IPI and ICMS ST values come from whichever order
' form opened this one, as named by frm_Chamou_Parcelas. Payment-condition settings are read from
' ClientesParcial first. The total is then adjusted and split into equal shares, with leftover
' cents spread over the first installments, and one INSERT plus one UPDATE runs per interval.
' Taxes held back from the split are added to installment 1 afterwards. Finally the grid is
' reloaded, and all of the order's installments are deleted again if any one falls under
' Vl_Minimo_Parcela.
Imports ADODB
Imports System.Math


Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each early exit returns before any database write. Any exception inside, including a failed
    ''' conversion of form text, goes to Trata_Erros, and rows already inserted by then stay in
    ''' ParcelasPedidos.
    ''' </summary>
    Private Sub Gerar_Parcelas_Digitadas()
        Try


            ' One day offset per installment, split from txt_Intervalos_Pagamento on "/", so its
            ' length is the number of installments.
            Dim vArray_Parcelas() As String
            ' Leftover of the equal split in whole cents, which may be positive or negative.
            Dim vDiferenca As Double
            ' Per-installment correction (0.01, -0.01, 0, or a larger remainder at installment 2)
            ' added to the current row's value.
            Dim vDiferenca_9 As Double
            ' Starts as the caller's invoice total, then is raised by the percentage, lowered by
            ' held-back taxes and, with a typed down payment, by that down payment.
            Dim mVlPedido As Double
            ' Value of one ordinary installment, or of the down payment while z is 0 when one is
            ' typed; it also acts as the go/no-go test before the loop.
            Dim mValor_Entrada As Double
            Dim mDtVencto As String
            ' Client's preferred due day as two-digit text, used to move each due date.
            Dim mNewDt As String

            ' Carrega_Totais_Parcelas refills this grid at the end, so a second call on the same
            ' order stops here instead of inserting duplicate parcel numbers.
            If dgv_Detalhamento.RowCount > 0 Then
                Exit Sub
            End If

            ' The payment-condition code is concatenated into the ClientesParcial query as a
            ' number, so non-numeric text stops here before any SQL is built.
            If Not IsNumeric(ed_FrPagto.Text) Then Exit Sub
            ' Only these three caller names are handled; any other value leaves mVlPedido at 0 and
            ' ends at the message below. The text converts implicitly to Double.
            If frm_Chamou_Parcelas = "Pedidos" Then mVlPedido = frm_Pedidos.ed_VlTotalNF.Text
            If frm_Chamou_Parcelas = "Pedidos_Rapido" Then mVlPedido = frm_Pedidos_Rapido.ed_VlTotalNF.Text
            If frm_Chamou_Parcelas = "Pedidos_Balcao" Then mVlPedido = frm_Pedidos_Balcao.ed_VlTotalNF.Text

            If mVlPedido = 0 Then
                MsgBox("Não há valor da Nota Fiscal informado.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            ' Interval days are counted from the caller's emission date, unless
            ' X_Parcelas_DtEntrega is set and the delivery date field holds a valid date. An
            ' invalid delivery date falls back to emission.
            Dim mDtEmissao As String = ""
            Select Case frm_Chamou_Parcelas
                Case "Pedidos"
                    If Not X_Parcelas_DtEntrega Then
                        mDtEmissao = frm_Pedidos.txt_DtEmissao.Text
                    ElseIf IsDate(frm_Pedidos.txt_DtEntrega.Text) Then
                        mDtEmissao = frm_Pedidos.txt_DtEntrega.Text
                    Else
                        mDtEmissao = frm_Pedidos.txt_DtEmissao.Text
                    End If
                Case "Pedidos_Rapido"
                    If Not X_Parcelas_DtEntrega Then
                        mDtEmissao = frm_Pedidos_Rapido.txt_DtEmissao.Text
                    ElseIf IsDate(frm_Pedidos_Rapido.txt_DtEntrega.Text) Then
                        mDtEmissao = frm_Pedidos_Rapido.txt_DtEntrega.Text
                    Else
                        mDtEmissao = frm_Pedidos_Rapido.txt_DtEmissao.Text
                    End If
                Case "Pedidos_Balcao"
                    If Not X_Parcelas_DtEntrega Then
                        mDtEmissao = frm_Pedidos_Balcao.txt_DtEmissao.Text
                    ElseIf IsDate(frm_Pedidos_Balcao.txt_DtEntrega.Text) Then
                        mDtEmissao = frm_Pedidos_Balcao.txt_DtEntrega.Text
                    Else
                        mDtEmissao = frm_Pedidos_Balcao.txt_DtEmissao.Text
                    End If
            End Select


            ' Settings read from ClientesParcial keep these defaults when no row matches: no
            ' per-installment extra, no percentage, no tax hold-back and no down-payment prompt.
            Dim mVlEntrada_Perc As Double = 0
            Dim mVlDespesas As String = ""
            Dim mVlSeguro As String = ""
            Dim mPercentual_Entrada As String = ""
            Dim mIPI_Incluso As Boolean = False
            Dim Vl_ICMS_ST_TD As Boolean = False


            ' DoEvents lets the status text repaint before the blocking query.
            frm_Principal.st_Status.Text = "Aguarde! Buscando Configurações..."
            Application.DoEvents()
            Dim RsConfig As New ADODB.Recordset
            Dim sSql As String = ""
            With RsConfig
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                ' The columns are stored in local variables whose names do not match the column
                ' names. The mapping made below is what the rest of the method relies on.
                sSql = "Select Pvz_Entrada, Perc_Desc_Acrec, IPI_Incluso AS IPI, ICMS_ST_TD, VL_ICMS_ICMS_ST_TRIB_TD from ClientesParcial where (Codigo = " & ed_FrPagto.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConfig, sSql)
                sSql = String.Empty
                If .RecordCount > 0 Then
                    ' Pvz_Entrada becomes mVlDespesas, an amount added to every installment's
                    ' Valor. Perc_Desc_Acrec becomes mVlSeguro, a percentage applied to the whole
                    ' total. IPI and ICMS_ST_TD are flags for holding those taxes back from the
                    ' split.
                    mVlDespesas = .Fields("Pvz_Entrada").Value
                    mVlSeguro = .Fields("Perc_Desc_Acrec").Value
                    mIPI_Incluso = .Fields("IPI").Value
                    Vl_ICMS_ST_TD = .Fields("ICMS_ST_TD").Value
                    ' VL_ICMS_ICMS_ST_TRIB_TD becomes mPercentual_Entrada, which is later tested
                    ' as a Boolean to decide whether a down-payment percentage is asked for.
                    mPercentual_Entrada = .Fields("VL_ICMS_ICMS_ST_TRIB_TD").Value
                End If
                RsConfig.Close()
                RsConfig = Nothing
            End With

            ' Null or non-numeric database values become "0", so later arithmetic on these strings
            ' does not throw.
            If Not IsNumeric(mVlDespesas) Then mVlDespesas = "0"
            If Not IsNumeric(mVlSeguro) Then mVlSeguro = "0"

            ' Only a positive percentage changes the total. For example, 1000 with 5 becomes 1000
            ' + 1000 * 5 / 100 = 1050.
            If mVlSeguro > 0 Then
                mVlPedido = mVlPedido + (mVlPedido * mVlSeguro / 100)
            End If

            ' Testing the text without slashes rejects empty input and letters. For example,
            ' "30/60/90" gives "306090", which is numeric, and splits into the three offsets 30,
            ' 60 and 90.
            Dim mIntervalos As String = Replace(txt_Intervalos_Pagamento.Text, "/", "")

            If Not IsNumeric(mIntervalos) Then
                MsgBox("Os Intervalos não foram informados OU estão incorretos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                If txt_Intervalos_Pagamento.Enabled Then txt_Intervalos_Pagamento.Focus()
                Exit Sub
            Else
                vArray_Parcelas = Split(txt_Intervalos_Pagamento.Text, "/")
            End If

            ' With more than one installment and the IPI flag set, the caller's IPI is removed
            ' from the total so it is not spread across installments. The block after the loop
            ' adds it to installment 1 in full. A single installment keeps the IPI inside its
            ' share.
            Select Case frm_Chamou_Parcelas
                Case "Pedidos"
                    If vArray_Parcelas.Length > 1 Then
                        If mIPI_Incluso And frm_Pedidos.ed_VlIPI.Text > 0 Then
                            mVlPedido = mVlPedido - frm_Pedidos.ed_VlIPI.Text
                        End If
                    End If
                Case "Pedidos_Rapido"
                    If vArray_Parcelas.Length > 1 Then
                        If mIPI_Incluso And frm_Pedidos_Rapido.ed_VlIPI.Text > 0 Then
                            mVlPedido = mVlPedido - frm_Pedidos_Rapido.ed_VlIPI.Text
                        End If
                    End If
                Case "Pedidos_Balcao"
                    If vArray_Parcelas.Length > 1 Then
                        If mIPI_Incluso And frm_Pedidos_Balcao.ed_VlIPI.Text > 0 Then
                            mVlPedido = mVlPedido - frm_Pedidos_Balcao.ed_VlIPI.Text
                        End If
                    End If
            End Select

            ' Same hold-back for ICMS ST, with the matching re-add after the loop. The Balcao case
            ' is empty here, so its ICMS ST always stays in the split.
            Select Case frm_Chamou_Parcelas
                Case "Pedidos"
                    If vArray_Parcelas.Length > 1 Then
                        If Vl_ICMS_ST_TD And frm_Pedidos.ed_VlICMS_Subst.Text > 0 Then
                            mVlPedido = mVlPedido - frm_Pedidos.ed_VlICMS_Subst.Text
                        End If
                    End If
                Case "Pedidos_Rapido"
                    If vArray_Parcelas.Length > 1 Then
                        If Vl_ICMS_ST_TD And frm_Pedidos_Rapido.ed_VlICMS_Subst.Text > 0 Then
                            mVlPedido = mVlPedido - frm_Pedidos_Rapido.ed_VlICMS_Subst.Text
                        End If
                    End If
                Case "Pedidos_Balcao"

            End Select

            ' Format rounds the share to two decimals, and the gap between the total and share
            ' times count is kept in cents. For example, 100 over 3 gives 33.33, and 100 - 99.99 =
            ' 0.01, so vDiferenca = 1. A total of 200 over 3 gives 66.67, and 200 - 200.01 =
            ' -0.01, so vDiferenca = -1.
            If mVlPedido > 0 Then
                mValor_Entrada = Format(mVlPedido / vArray_Parcelas.Length, "#0.00")
                ' Keeps the share's text up to two characters past the comma position found in its
                ' thousands-formatted form, which relies on a comma decimal separator.
                mValor_Entrada = Strings.Left(mValor_Entrada, InStr(1, Format(mValor_Entrada, "#,##0.00"), ",") + 2)
                vDiferenca = Format(mVlPedido - (mValor_Entrada * vArray_Parcelas.Length), "#0.00")
                vDiferenca = Int(vDiferenca * 100)
            End If
            ' When the condition calls for it, the first installment becomes a typed percentage of
            ' the total instead of an equal share. For example, 1000 at 30 gives 300. A
            ' non-numeric answer, including a cancelled box, stops before any row is written.
            If mPercentual_Entrada Then
                Dim mEntrada_Digitada As String = InputBox("Digite a Entrada em Percentual (%)", "calviFen Empresarial", "")
                If Not IsNumeric(mEntrada_Digitada) Then
                    MsgBox("Entrada incorreta. Reveja o cadastro da findição de Pagamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    mVlEntrada_Perc = mEntrada_Digitada
                    mVlEntrada_Perc = Format(mVlEntrada_Perc, "#,##0.00")
                    ' The percentage is applied to the total after the percentage increase and the
                    ' tax hold-backs above.
                    mValor_Entrada = mVlPedido * (Format(mVlEntrada_Perc, "#,##0.00") / 100)
                    mValor_Entrada = Format(mValor_Entrada, "#,##0.00")
                End If
            End If
            ' A zero or negative value means nothing can be split, so the loop is skipped and the
            ' error message below is shown instead.
            If mValor_Entrada > 0 Then
                ' Calcula_Melhor_Dia takes the client code. A zero result formatted as "00" fails
                ' the > 0 test below, which selects plain interval dates.
                mNewDt = Format(Calcula_Melhor_Dia(CLng(ed_Cliente.Text)), "00")
                For z As Integer = 0 To vArray_Parcelas.Length - 1
                    st_Status.Text = "Aguarde! Gerando a(s) Parcela(s)..."
                    Application.DoEvents()
                    ' With a down payment, at the second installment the down payment is
                    ' subtracted from the total, and the share and cent gap are recomputed by
                    ' dividing by the full interval count. For example, 1000 at 30% over three
                    ' intervals gives 700 / 3 = 233.33 for installments 2 and 3.
                    If mPercentual_Entrada Then
                        If z = 1 Then
                            If mVlPedido > 0 Then
                                mVlPedido = mVlPedido - mValor_Entrada
                                mValor_Entrada = Format(mVlPedido / vArray_Parcelas.Length, "#0.00")
                                mValor_Entrada = Strings.Left(mValor_Entrada, InStr(1, Format(mValor_Entrada, "#,##0.00"), ",") + 2)
                                vDiferenca = Format(mVlPedido - (mValor_Entrada * vArray_Parcelas.Length), "#0.00")
                                vDiferenca = Int(vDiferenca * 100)
                            End If
                        End If
                    End If

                    ' The first |vDiferenca| installments each take one cent, so the rows sum to
                    ' the total. With vDiferenca = 1, parcel 1 becomes 33.34 and parcels 2 and 3
                    ' stay 33.33; with -1, parcel 1 gets -0.01. At 0 neither branch runs, and
                    ' vDiferenca_9 keeps its previous value.
                    If vDiferenca > 0 Then
                        If vDiferenca >= z + 1 Then
                            vDiferenca_9 = 0.01
                        Else
                            vDiferenca_9 = 0
                        End If
                    ElseIf vDiferenca < 0 Then
                        If vDiferenca * -1 >= z + 1 Then
                            vDiferenca_9 = -0.01
                        Else
                            vDiferenca_9 = 0
                        End If
                    End If

                    ' With a down payment, installment 2 takes the whole non-negative remainder of
                    ' the recomputed split at once, replacing the one-cent rule for that row.
                    If mPercentual_Entrada Then
                        If z = 1 Then
                            If mVlPedido >= (mValor_Entrada * vArray_Parcelas.Length) Then
                                vDiferenca_9 = Format(mVlPedido - (mValor_Entrada * vArray_Parcelas.Length), "#0.00")
                            End If
                        End If
                    End If

                    ' A positive preferred day moves each due date. The base date plus the
                    ' interval gives the month and year, and the day is replaced by mNewDt, capped
                    ' at the month's last day. For example, 10/01 plus 30 days lands in February,
                    ' so a preferred day of 31 becomes 28, or 29 in a leap year.
                    If IsNumeric(mNewDt) Then
                        If mNewDt > 0 Then
                            mDtVencto = ""
                            If frm_Chamou_Parcelas = "Pedidos" Then
                                mDtVencto = CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z)))
                            End If
                            If frm_Chamou_Parcelas = "Pedidos_Rapido" Then
                                mDtVencto = CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z)))
                            End If
                            If frm_Chamou_Parcelas = "Pedidos_Balcao" Then
                                mDtVencto = CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z)))
                            End If

                            Dim mDia_Vencto As String = mNewDt
                            Dim strmMes As String = DatePart(Microsoft.VisualBasic.DateInterval.Month, CDate(mDtVencto))
                            Dim strmAno As String = DatePart(Microsoft.VisualBasic.DateInterval.Year, CDate(mDtVencto))
                            Dim nDiasMes As String = Date.DaysInMonth(CInt(strmAno), CInt(strmMes))
                            If mDia_Vencto > nDiasMes Then
                                mDia_Vencto = nDiasMes
                            End If
                            ' The date is rebuilt as day/month/year text and read back with CDate
                            ' further on, so it depends on a day-first date culture.
                            mDtVencto = mDia_Vencto & "/" & strmMes & "/" & strmAno

                            ' Each row stores the order number, Variaveis.Codigo_Usuario in both
                            ' Codigo_Fornecedor and Emissao, the caller's Carteira, parcel number
                            ' z + 1, the server date-time as Dt_Entrada, the due date, and share +
                            ' correction + mVlDespesas as Valor. Commas are replaced by dots to
                            ' form a decimal SQL literal.
                            If frm_Chamou_Parcelas = "Pedidos" Then
                                ' With a numeric currency code and a positive quotation,
                                ' Valor_Moeda is the same value divided by the quotation; for
                                ' example, 330 at 3.3 gives 100. Otherwise the column is left out.
                                If IsNumeric(frm_Pedidos.txt_Moeda.Text) And frm_Pedidos.txt_VlCotacao.Text > 0 Then
                                    Dim Rc_Entrada_Pedidos As ADODB.Recordset = CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor, Valor_Moeda) " & _
                                                                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                                                                CLng(frm_Pedidos.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                                                                Format(CDate(mDtVencto), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ", " & Replace((mValor_Entrada + vDiferenca_9 + mVlDespesas) / frm_Pedidos.txt_VlCotacao.Text, ",", ".") & ")")
                                Else
                                    Dim Rc_Entrada_Pedidos As ADODB.Recordset = CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                                                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                                                                CLng(frm_Pedidos.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                                                                Format(CDate(mDtVencto), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                                End If
                            End If
                            If frm_Chamou_Parcelas = "Pedidos_Rapido" Then
                                If IsNumeric(frm_Pedidos_Rapido.txt_Moeda.Text) And frm_Pedidos_Rapido.txt_VlCotacao.Text > 0 Then
                                    Dim Rc_Entrada_Pedidos As ADODB.Recordset = CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor, Valor_Moeda) " & _
                                                                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                                                                CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                                                                Format(CDate(mDtVencto), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ", " & Replace((mValor_Entrada + vDiferenca_9 + mVlDespesas) / frm_Pedidos_Rapido.txt_VlCotacao.Text, ",", ".") & ")")

                                Else
                                    CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                                    "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                    CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                    Format(CDate(mDtVencto), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                                End If
                            End If
                            ' The Balcao caller never writes Valor_Moeda, in any of the three date
                            ' branches.
                            If frm_Chamou_Parcelas = "Pedidos_Balcao" Then
                                CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                CLng(frm_Pedidos_Balcao.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                Format(CDate(mDtVencto), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                            End If
                        Else
                            ' Without a positive preferred day, the due date is just the base date
                            ' plus the interval's days; for example, 01/03 plus 30 gives 31/03.
                            If frm_Chamou_Parcelas = "Pedidos" Then
                                If IsNumeric(frm_Pedidos.txt_Moeda.Text) And frm_Pedidos.txt_VlCotacao.Text > 0 Then
                                    CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor, Valor_Moeda) " & _
                                                    "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                    CLng(frm_Pedidos.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                    Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ", " & Replace((mValor_Entrada + vDiferenca_9 + mVlDespesas) / frm_Pedidos.txt_VlCotacao.Text, ",", ".") & ")")

                                Else
                                    Dim Rc_Entrada_Pedidos As ADODB.Recordset = CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                                                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                                                                CLng(frm_Pedidos.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                                                                Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                                End If
                            End If

                            If frm_Chamou_Parcelas = "Pedidos_Rapido" Then
                                If IsNumeric(frm_Pedidos_Rapido.txt_Moeda.Text) And frm_Pedidos_Rapido.txt_VlCotacao.Text > 0 Then
                                    Dim Rc_Entrada_Pedidos As ADODB.Recordset = CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor, Valor_Moeda) " & _
                                                                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                                                                CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                                                                Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ", " & Replace((mValor_Entrada + vDiferenca_9 + mVlDespesas) / frm_Pedidos_Rapido.txt_VlCotacao.Text, ",", ".") & ")")

                                Else
                                    Dim Rc_Entrada_Pedidos As ADODB.Recordset = CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                                                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                                                                CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                                                                Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                                End If
                            End If
                            If frm_Chamou_Parcelas = "Pedidos_Balcao" Then
                                CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                CLng(frm_Pedidos_Balcao.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                            End If


                        End If
                    Else
                        ' Runs when mNewDt is not numeric. The rows are built exactly as in the
                        ' interval-only branch above.
                        If frm_Chamou_Parcelas = "Pedidos" Then
                            If IsNumeric(frm_Pedidos.txt_Moeda.Text) And frm_Pedidos.txt_VlCotacao.Text > 0 Then
                                Dim Rc_Entrada_Pedidos As ADODB.Recordset = CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor, Valor_Moeda) " & _
                                                                                            "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                                                            CLng(frm_Pedidos.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                                                            Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ", " & Replace((mValor_Entrada + vDiferenca_9 + mVlDespesas) / frm_Pedidos.txt_VlCotacao.Text, ",", ".") & ")")

                            Else
                                CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                CLng(frm_Pedidos.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                            End If
                        End If

                        If frm_Chamou_Parcelas = "Pedidos_Rapido" Then
                            If IsNumeric(frm_Pedidos_Rapido.txt_Moeda.Text) And frm_Pedidos_Rapido.txt_VlCotacao.Text > 0 Then
                                Dim Rc_Entrada_Pedidos As ADODB.Recordset = CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor, Valor_Moeda) " & _
                                                                                            "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                                                            CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                                                            Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ", " & Replace((mValor_Entrada + vDiferenca_9 + mVlDespesas) / frm_Pedidos_Rapido.txt_VlCotacao.Text, ",", ".") & ")")

                            Else
                                CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                                "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                                CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                                Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                            End If
                        End If
                        If frm_Chamou_Parcelas = "Pedidos_Balcao" Then
                            CnBanco.Execute("Insert Into ParcelasPedidos(Pedido, Codigo_Fornecedor,  Emissao, Carteira, Parcela, Dt_Entrada, Dt_Vencto, Valor) " & _
                                            "Values (" & CLng(ed_Pedido.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & _
                                            CLng(frm_Pedidos_Balcao.txt_Carteira.Text) & ", " & CStr(z + 1) & ", '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "', '" & _
                                            Format(CDate(mDtEmissao).AddDays(CDbl(vArray_Parcelas(z))), "yyyy/MM/dd") & "', " & Replace(mValor_Entrada + vDiferenca_9 + mVlDespesas, ",", ".") & ")")

                        End If

                    End If

                    st_Status.Text = "Aguarde! Atualizando a(s) Parcela(s)..."
                    Application.DoEvents()
                    ' Stamps the full typed interval text on the row just inserted, matched by
                    ' order and parcel number.
                    Dim Rc_Intervalos As ADODB.Recordset = CnBanco.Execute("Update ParcelasPedidos Set Intervalos = '" & txt_Intervalos_Pagamento.Text & "' Where Pedido = " & CLng(ed_Pedido.Text) & " And Parcela = " & CStr(z + 1))
                Next

                ' Adds back, in full on installment 1, the IPI removed before the split. The
                ' conditions are the same as before the split, and the form value is read again
                ' here.
                If vArray_Parcelas.Length > 1 Then
                    Select Case frm_Chamou_Parcelas
                        Case "Pedidos"
                            If mIPI_Incluso And frm_Pedidos.ed_VlIPI.Text > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde! Lançando o IPI na 1ª Parcela..."
                                Application.DoEvents()
                                CnBanco.Execute("Update ParcelasPedidos Set Valor = Valor + " & Replace(CDbl(frm_Pedidos.ed_VlIPI.Text), ",", ".") & " Where Pedido = " & CLng(ed_Pedido.Text) & " And Parcela = 1")
                            End If
                        Case "Pedidos_Rapido"
                            If mIPI_Incluso And frm_Pedidos_Rapido.ed_VlIPI.Text > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde! Lançando o IPI na 1ª Parcela..."
                                Application.DoEvents()
                                CnBanco.Execute("Update ParcelasPedidos Set Valor = Valor + " & Replace(CDbl(frm_Pedidos_Rapido.ed_VlIPI.Text), ",", ".") & " Where Pedido = " & CLng(ed_Pedido.Text) & " And Parcela = 1")
                            End If
                        Case "Pedidos_Balcao"
                            If mIPI_Incluso And frm_Pedidos_Balcao.ed_VlIPI.Text > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde! Lançando o IPI na 1ª Parcela..."
                                Application.DoEvents()
                                CnBanco.Execute("Update ParcelasPedidos Set Valor = Valor + " & Replace(CDbl(frm_Pedidos_Balcao.ed_VlIPI.Text), ",", ".") & " Where Pedido = " & CLng(ed_Pedido.Text) & " And Parcela = 1")
                            End If
                    End Select
                End If

                ' Same re-add for ICMS ST. The Balcao case is again empty, matching the skipped
                ' hold-back.
                If vArray_Parcelas.Length > 1 Then
                    Select Case frm_Chamou_Parcelas
                        Case "Pedidos"
                            If Vl_ICMS_ST_TD And frm_Pedidos.ed_VlICMS_Subst.Text > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde! Lançando o ICMS ST na 1ª Parcela..."
                                Application.DoEvents()
                                CnBanco.Execute("Update ParcelasPedidos Set Valor = Valor + " & Replace(CDbl(frm_Pedidos.ed_VlICMS_Subst.Text), ",", ".") & " Where Pedido = " & CLng(ed_Pedido.Text) & " And Parcela = 1")
                            End If
                        Case "Pedidos_Rapido"
                            If Vl_ICMS_ST_TD And frm_Pedidos_Rapido.ed_VlICMS_Subst.Text > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde! Lançando o ICMS ST na 1ª Parcela..."
                                Application.DoEvents()
                                CnBanco.Execute("Update ParcelasPedidos Set Valor = Valor + " & Replace(CDbl(frm_Pedidos_Rapido.ed_VlICMS_Subst.Text), ",", ".") & " Where Pedido = " & CLng(ed_Pedido.Text) & " And Parcela = 1")
                            End If
                        Case "Pedidos_Balcao"
                    End Select
                End If
            Else
                ' Reached when no share or down payment above zero could be computed. No rows were
                ' inserted.
                MsgBox("Não foi possível calcular o valor das parcelas.", MsgBoxStyle.Critical, My.Application.Info.Title)
            End If

            ' Clears the split values before the totals reload and the minimum-value check.
            mValor_Entrada = 0
            vDiferenca = 0
            vDiferenca_9 = 0
            ' Reloads the grid from the table. The minimum-value check only runs when rows came
            ' back.
            Carrega_Totais_Parcelas()
            If dgv_Detalhamento.RowCount > 0 Then
                ' A non-numeric minimum is treated as 0, so no installment can fall under it.
                If Not IsNumeric(Vl_Minimo_Parcela) Then Vl_Minimo_Parcela = 0
                frm_Principal.st_Status.Text = "Aguarde! Verificando o Valor Mínimo das Parcelas..."
                Application.DoEvents()
                ' Counts this order's rows below the minimum. If even one is found, every
                ' installment of the order is deleted, not just the low ones. The grid is then
                ' reloaded empty, which lets the method run again.
                If Busca_Count("ParcelasPedidos", "Pedido = " & CLng(ed_Pedido.Text) & " And Valor < " & Replace(CDbl(Vl_Minimo_Parcela), ",", ".")) > 0 Then
                    MsgBox("Há parcela(s) abaixo do valor mínimo permitido: " & Format(CDbl(Vl_Minimo_Parcela), "#,##0.00"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Aguarde! Excluindo as Parcelas..."
                    Application.DoEvents()
                    Deleta_RegTabela("ParcelasPedidos", "Pedido", CLng(ed_Pedido.Text))
                    Carrega_Totais_Parcelas()
                End If
            End If

            st_Status.Text = "Concluído!"
        Catch ex As Exception
            ' The method name is appended so the error handler can report where the failure
            ' happened.
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
