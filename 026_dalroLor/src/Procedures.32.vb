' Recalculates and rewrites the stored values of a document's remaining installments after one
' installment is edited or one is deleted. Atualiza_Valor_Parcelas picks the parcel table from the
' calling form's Name. It reads the stored value of the edited installment and the sum of the
' earlier ones, then reads the payment form's fixed and percentage surcharges. It spreads what is
' left of the document total over the grid rows and hands out leftover cents one at a time. The
' financial configuration's recalculation method decides whether this runs on every call (1) or
' only when the payment form's X_VERIFICA_PARCELAS flag is set (2); both branches then run the
' same steps, and any exception is passed to Trata_Erros.
Imports Mivorio.Empresarial.DBO

Partial Public Module Procedures

#Region "SEGUNDA PARCELA"
    ''' <summary>
    ''' Every key and value argument must be numeric text, or nothing happens. Vl_Parcela_Atualizada
    ''' is only compared with the stored value and is never written to the database. X_Deletou
    ''' selects the deletion path, which spreads the remaining total over every grid row, instead of
    ''' the edit path, which only touches unpaid rows numbered above Nr_Parcela. Formulario is used
    ''' only for its Name, which must equal one of nine form names for any table to be read or
    ''' written.
    ''' </summary>
    Public Sub Atualiza_Valor_Parcelas(ByVal Formulario As Form, ByVal Cod_Lancamento As String, ByVal Nr_Parcela As String, Vl_Total_Titulo As String, Vl_Parcela_Atualizada As String, _
                                      ByVal Data_Grid As DataGridView, ByVal Bar_Status As ToolStripStatusLabel, ByVal X_Deletou As Boolean, ByVal Cod_Forma_Pagamento As String)
        ' Per-row share of the edit path, as a value rounded to cents. It is set only while
        ' Vl_Titulo is positive, so when the remaining total is zero or negative it stays 0 and
        ' each written row gets just its fixed surcharge.
        Dim Valor_Rateado As Double
        ' Leftover of the edit path after the even split, converted to a whole number of cents,
        ' for example 1 for 0,01 or -1 for -0,01.
        Dim Resto_Rateado As Double
        ' Cent adjustment added to the row being written: +0,01, -0,01 or 0. It is declared at
        ' method level, so when the leftover is zero it keeps its starting 0.
        Dim Redutor As Double
        ' Counts the rows actually written on the edit path. The count of the current row is
        ' compared with the leftover cents, so cents follow write order rather than grid position.
        Dim Parcelas_Gravadas As Integer = 0

        ' The same share, leftover and adjustment trio, used only on the deletion path. There,
        ' cents are assigned by grid position i instead of by the number of rows written.
        Dim Valor_Rateado_Parcelas_Baixadas As Double
        Dim Resto_Rateado_Parcelas_Baixadas As Double
        Dim Redutor_Parcelas_Baixadas As Double

        ' APENAS SE TIVER ALGUM LANCAMETNO DE PARCELA
        If IsNumeric(Vl_Parcela_Atualizada) AndAlso _
           IsNumeric(Vl_Total_Titulo) AndAlso _
           IsNumeric(Cod_Lancamento) AndAlso _
           IsNumeric(Nr_Parcela) AndAlso _
           IsNumeric(Cod_Forma_Pagamento) AndAlso _
           Data_Grid.RowCount > 0 Then
            ' With a single row and no deletion, there is no other installment to rebalance, so
            ' the call does nothing. A deletion that leaves one row still runs, so that row is
            ' rewritten with the whole remainder.
            If Data_Grid.RowCount = 1 And Not X_Deletou Then
                ' NAO PRECISA RODAR 
            Else
                ' Every database call and conversion below runs inside this Try. A failure
                ' part-way through the loop leaves the rows already updated with their new values,
                ' because each UPDATE is executed on its own.
                Try

                    ' Loading_Inicia is paired with Loading_Fim at the end of the Try. Both
                    ' receive False.
                    Loading_Inicia(False)

                    Bar_Status.Text = "Aguarde... Verificando se Recalcula Parcelas."
                    ' DoEvents lets the label repaint before the blocking database reads that
                    ' follow. The same pattern is used before each later stage.
                    Application.DoEvents()

                    ' Defaults to method 1 when the configuration query returns no table or no
                    ' row.
                    Dim Nr_Metodo_Recalcular_Parcelas As Integer = 1
                    Dim ds As New DataSet
                    ds = Funcoes.Get_Configuracoes_Financeiras
                    If ds.Tables.Count > 0 Then
                        If ds.Tables(0).Rows.Count > 0 Then
                            ' Only the first configuration row is read. The text value is
                            ' converted to Integer on assignment.
                            Nr_Metodo_Recalcular_Parcelas = ds.Tables(0).Rows(0).Item("NR_METODO_RECALCULAR_PARCELAS").ToString
                        End If
                    End If

                    ' Method 1 recalculates whenever the stored value check below passes. Method 2
                    ' first requires the payment form flag. Any other configured number skips
                    ' both, and only the status is reset.
                    If Nr_Metodo_Recalcular_Parcelas = 1 Then

                        Bar_Status.Text = "Aguarde... Buscando Valor da Parcela Atual."
                        Application.DoEvents()

                        ' Stored value of the edited installment. The key column depends on the
                        ' table: CD_LANCAMENTO for titles, invoicing and projections; CD_NOTA,
                        ' CD_ENTRADA, CD_ORDEM_COMPRA, CD_PEDIDO or CD_ORCAMENTO for the others.
                        ' Cod_Lancamento supplies the key in every case.
                        Dim Vl_Parcela_Pesquisada As String = ""
                        Select Case Formulario.Name

                            Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                ' Busca_Campo_Tabela receives the current method name and form
                                ' name together with the field, table and WHERE text. The
                                ' IsNumeric checks at the top run before Cod_Lancamento and
                                ' Nr_Parcela are placed in this text.
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            Case "frm_Notas_Faturamento_Parcelas"
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            Case "frm_Outras_Notas_Parcelas"
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_NOTAS_EMITIDAS_PARCELAS", "CD_NOTA = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            Case "frm_NotaFiscal_Entrada_Parcelas"
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            Case "frm_Compras_Ordem_Compra_Parcelas"
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_COMPRAS_ORDEM_COMPRA_PARCELAS", "CD_ORDEM_COMPRA = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            Case "frm_Pedidos_Parcelas"
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_PEDIDOS_PARCELAS", "CD_PEDIDO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            Case "frm_Orcamentos_Parcelas"
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_ORCAMENTOS_PARCELAS", "CD_ORCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            Case "frm_Financeiro_Projecoes_Parcelas"
                                Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_FINANCEIRO_PROJECOES_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                        End Select

                        ' A form name matching no case leaves the empty text, and a lookup
                        ' returning something non-numeric does too. Both become 0, so the
                        ' comparison below treats the stored value as zero.
                        If Not IsNumeric(Vl_Parcela_Pesquisada) Then
                            Vl_Parcela_Pesquisada = "0"
                        End If

                        Bar_Status.Text = "Aguarde... Somando Diferença Parcelas."
                        Application.DoEvents()

                        ' Sum of the installments numbered below the edited one. It starts at "0"
                        ' so an unmatched form name leaves it at zero.
                        Dim Vl_Parcelas_Anteriores As String = "0"
                        Select Case Formulario.Name

                            Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                ' Receivable and payable titles get this sum through the shared
                                ' repository. The query text is generated from the launch code and
                                ' installment number, and the Decimal result is stored here as
                                ' text.
                                Vl_Parcelas_Anteriores = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(GerarSqlPesquisaValorParcelasAReceberMenoresSemBaixa(Cod_Lancamento, Nr_Parcela))

                            Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                Vl_Parcelas_Anteriores = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(GerarSqlPesquisaValorParcelasAPagarMenoresSemBaixa(Cod_Lancamento, Nr_Parcela))

                            Case "frm_Notas_Faturamento_Parcelas"
                                ' The other tables use Sum_Campo_Tabela with a strict less-than.
                                ' The edited installment is therefore excluded here, because it is
                                ' subtracted separately as Vl_Parcela_Atualizada.
                                Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                            Case "frm_Outras_Notas_Parcelas"
                                Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_NOTAS_EMITIDAS_PARCELAS", "CD_NOTA = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                            Case "frm_NotaFiscal_Entrada_Parcelas"
                                Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                            Case "frm_Compras_Ordem_Compra_Parcelas"
                                Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_COMPRAS_ORDEM_COMPRA_PARCELAS", "CD_ORDEM_COMPRA = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                            Case "frm_Pedidos_Parcelas"
                                Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_PEDIDOS_PARCELAS", "CD_PEDIDO = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                            Case "frm_Orcamentos_Parcelas"
                                Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_ORCAMENTOS_PARCELAS", "CD_ORCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                            Case "frm_Financeiro_Projecoes_Parcelas"
                                Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_FINANCEIRO_PROJECOES_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                        End Select
                        ' An empty or non-numeric sum, as when there are no earlier installments
                        ' and the helper returns nothing numeric, is treated as 0.
                        If Not IsNumeric(Vl_Parcelas_Anteriores) Then
                            Vl_Parcelas_Anteriores = "0"
                        End If

                        ' Recalculation happens when the stored value differs from the caller's
                        ' value, or when both are zero. For example, stored 150 and passed 120
                        ' runs; stored 150 and passed 150 skips all writes; stored 0 and passed 0
                        ' runs.
                        If CDbl(Vl_Parcela_Pesquisada) <> CDbl(Vl_Parcela_Atualizada) Or _
                           ((CDbl(Vl_Parcela_Pesquisada) = 0 And CDbl(Vl_Parcela_Atualizada) = 0)) Then

                            ' From here on, the value read from the table replaces the caller's
                            ' value. The subtraction below therefore uses what is stored, not what
                            ' was typed.
                            Vl_Parcela_Atualizada = Vl_Parcela_Pesquisada


                            ' TOTAL DO TITULO
                            Dim Vl_Titulo As Double = CDbl(Vl_Total_Titulo)

                            ' ADICIONAL PARCELAS
                            Dim Vl_Adicional_Parcelas As String = ""
                            ' Both surcharge settings are kept as text, so empty or non-numeric
                            ' database values can be turned into "0" below.
                            Dim Pr_Adicional_Parcelas As String = ""
                            ' Starts True, so when the payment form row is missing, the fixed
                            ' surcharge is applied to every written row, including grid row 1.
                            Dim X_Calcular_Adicional_Primeira_Parcela As Boolean = True

                            ' This stage writes to the main form's status label rather than to
                            ' Bar_Status, so the caller's label keeps the previous message
                            ' meanwhile.
                            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Forma de Pagamento."
                            Application.DoEvents()

                            ' A fresh ADO recordset is opened on the shared connection for the
                            ' payment form's surcharge settings.
                            Dim Rst_Parcelas_Forma_Pagamento As ADODB.Recordset = New ADODB.Recordset
                            Dim StSql_Parcelas_Forma_Pagamento As String = ""
                            With Rst_Parcelas_Forma_Pagamento
                                .ActiveConnection = ConexaoBd.CnBanco
                                ' A client-side cursor makes RecordCount return the real number of
                                ' rows, which the check below relies on.
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                ' Cod_Forma_Pagamento was checked with IsNumeric at the top before
                                ' being placed in this text.
                                StSql_Parcelas_Forma_Pagamento = "SELECT VL_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS, X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA, X_ENTRADA_VALOR, X_ENTRADA_PERCENTUAL " &
                                                                 "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                                                                 "WHERE (CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento & ")"
                                ' Abrir_RecordSet receives the method name, an empty form name, a
                                ' zero and the prepared SQL, and fills the recordset passed to it.
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Parcelas_Forma_Pagamento, StSql_Parcelas_Forma_Pagamento)
                                StSql_Parcelas_Forma_Pagamento = String.Empty

                                ' With no matching payment form, both surcharges stay empty and
                                ' the first-row flag stays True.
                                If .RecordCount > 0 Then
                                    Vl_Adicional_Parcelas = .Fields("VL_ADICIONAL_PARCELAS").Value
                                    Pr_Adicional_Parcelas = .Fields("PR_ADICIONAL_PARCELAS").Value
                                    Dim X_Entrada_Percentual As Boolean = .Fields("X_ENTRADA_PERCENTUAL").Value
                                    Dim X_Entrada_Valor As Boolean = .Fields("X_ENTRADA_VALOR").Value
                                    ' When False, grid row 1 gets no fixed surcharge and the other
                                    ' rows get VL_ADICIONAL_PARCELAS. When True, every written row
                                    ' gets it.
                                    X_Calcular_Adicional_Primeira_Parcela = .Fields("X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA").Value
                                End If
                                ' The recordset is closed inside the With block, then the variable
                                ' is cleared.
                                .Close()
                            End With
                            Rst_Parcelas_Forma_Pagamento = Nothing

                            ' Non-numeric surcharges, including the empty text left when no row
                            ' was found, become "0". This lets CDbl run on them safely further
                            ' down.
                            If Not IsNumeric(Vl_Adicional_Parcelas) Then
                                Vl_Adicional_Parcelas = "0"
                            End If
                            If Not IsNumeric(Pr_Adicional_Parcelas) Then
                                Pr_Adicional_Parcelas = "0"
                            End If

                            ' APLICA ADICIONAL SE TIVER
                            If CDbl(Pr_Adicional_Parcelas) > 0 Then
                                ' The percentage is applied to the whole title total before any
                                ' installment is subtracted. For example, 1000 with 5 becomes 1000
                                ' + 50 = 1050.
                                Vl_Titulo = Vl_Titulo + ((Vl_Titulo * CDbl(Pr_Adicional_Parcelas)) / 100)
                            End If

                            ' INDEPENDENTEMENTE DA SITUACAO DO ADICIONAL PARCELA, SEMPRE DIMINUI O VALOR DA PRIMEIRA PARCELA
                            ' SE DELETOU UMA PARCELA, JA DIMINUI DO VALOR DO TITULO
                            If Not X_Deletou Then
                                ' APENAS SE NAO ESTIVER DELETANDO UMA PARCELA
                                Vl_Titulo = Vl_Titulo - CDbl(Vl_Parcela_Atualizada) - CDbl(Vl_Parcelas_Anteriores)
                            End If

                            ' On the edit path, Vl_Titulo now holds the total plus surcharge,
                            ' minus the stored edited installment and the earlier ones. For
                            ' example, 1050 - 200 - 100 = 750. On the deletion path it is still
                            ' 1050.
                            Bar_Status.Text = "Aguarde... Atualizando Valor Outras Parcelas."
                            Application.DoEvents()

                            ' Per-row fixed surcharge that is actually written. It starts as the
                            ' configured value and is only switched between 0 and that value when
                            ' the first-row flag is False.
                            Dim Vl_Temp_Outras_Parcelas_Adicional As String = Vl_Adicional_Parcelas

                            ' BUSCAR QTDE PARCELAS BAIXADAS E VALORES BAIXADOS
                            Dim Objeto_Parcelas_Baixadas = BuscarParcelasBaixadas(Formulario.Name, Cod_Lancamento)
                            ' Nao_Atualizar shrinks the edit path's divisor. It is only fetched on
                            ' the edit path; the deletion path divides by the paid-installment
                            ' count instead.
                            Dim Nao_Atualizar As Integer = 0
                            If Not X_Deletou Then
                                Nao_Atualizar = RetornarParcelasNaoAtualizaveis(Data_Grid, Nr_Parcela, Formulario.Name, Cod_Lancamento)
                            End If
                            ' The total of paid installments is subtracted on both paths.
                            ' Continuing the example, 750 minus 150 already paid leaves 600 to
                            ' spread.
                            Vl_Titulo = Vl_Titulo - Objeto_Parcelas_Baixadas.ValorTotalParcelasBaixadas

                            ' VL_TITULO = TOTAL TITULO - VL PRIMEIRA PARCELA - PARCELAS COM MOVTO

                            ' SOMAR OUTRAS PARCELAS 
                            For i As Integer = 1 To Data_Grid.RowCount
                                ' APENAS AS PARCELAS ACIMA DA ATUAL
                                If Not X_Deletou Then
                                    ' Only grid rows numbered above the edited installment are
                                    ' rewritten. The edited row and the rows before it keep their
                                    ' stored values, which were already subtracted from Vl_Titulo.
                                    If Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value > Nr_Parcela Then
                                        ' Rows that already have a payment are left untouched and
                                        ' are not counted, so the UPDATEs below need no payment
                                        ' check.
                                        If Not ValidarParcelaPossuiBaixa(Formulario.Name, Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value, Cod_Lancamento) Then
                                            ' Incremented before the cent check, so the first
                                            ' written row has count 1 and is compared against at
                                            ' least one leftover cent.
                                            Parcelas_Gravadas += 1
                                            ' The share is recomputed on every written row with
                                            ' the same inputs, so it is the same for all of them.
                                            ' When the remainder is zero or negative, the previous
                                            ' values, 0 at the start, are used.
                                            If Vl_Titulo > 0 Then
                                                ' The divisor is the full grid row count minus
                                                ' Nao_Atualizar. For example, 100 over 3 rows gives
                                                ' 33,333…, which is formatted to "33,33" and
                                                ' converted back to 33,33.
                                                Valor_Rateado = Format(Vl_Titulo / (Data_Grid.RowCount - Nao_Atualizar), "0.00") ' VALOR INTEIRO
                                                ' The share is turned back into text and cut two
                                                ' characters past the comma found in its "Standard"
                                                ' form. For a value already at cents, such as 33,33,
                                                ' nothing is removed. The step expects a culture
                                                ' whose decimal mark is a comma.
                                                Valor_Rateado = Left(Valor_Rateado, InStr(1, Format(Valor_Rateado, "Standard"), ",") + 2)
                                                ' Multiplies the share back by the same divisor to
                                                ' find what the even split missed. For 100 over 3
                                                ' rows, 100 - 99,99 = 0,01. For 200 over 3 rows the
                                                ' share rounds up to 66,67, and 200 - 200,01 =
                                                ' -0,01.
                                                Resto_Rateado = Format(Vl_Titulo - (Valor_Rateado * (Data_Grid.RowCount - Nao_Atualizar)), "0.00") ' VALOR RESTANTE
                                                ' Math.Round takes the nearest whole number. The "0.00"
                                                ' text rounding just above keeps its input at whole
                                                ' cents, so the result is the leftover in cents.
                                                Resto_Rateado = Math.Round(Resto_Rateado * 100)
                                                ' APENAS PARCEALS [ABAIXO DA PRIMEIRA ATE A ATUAL - EXCLUINDO], SE O CLIENTE NAO REALIZAR O CALCULO DE MO
                                            End If

                                            ' With the first-row flag False, the surcharge is
                                            ' withheld from grid row 1 only. On this path row 1 is
                                            ' written only if its installment number is above the
                                            ' edited one.
                                            If X_Calcular_Adicional_Primeira_Parcela = False Then

                                                ' i counts grid rows from 1, so this tests grid
                                                ' position, not installment number 1.
                                                If i = 1 Then
                                                    Vl_Temp_Outras_Parcelas_Adicional = 0
                                                Else
                                                    Vl_Temp_Outras_Parcelas_Adicional = Vl_Adicional_Parcelas
                                                End If

                                            End If

                                            ' Leftover cents are handed out in the order rows are
                                            ' written. The n-th written row gets +0,01 (or -0,01
                                            ' when the leftover is negative) while n is not above
                                            ' the leftover in cents. When the
                                            ' leftover is zero, Redutor is never set and stays at
                                            ' its starting zero.
                                            If Resto_Rateado > 0 Then
                                                ' Example: a leftover of 2 cents over three written
                                                ' rows gives +0,01 to the first and second rows
                                                ' written and 0 to the third. So 100,02 over 3 rows
                                                ' becomes 33,35 + 33,35 + 33,34 - wait, with share
                                                ' 33,34 and leftover 0 nothing is added.
                                                If Resto_Rateado >= Parcelas_Gravadas Then
                                                    Redutor = 0.01
                                                Else
                                                    Redutor = 0
                                                End If
                                            ElseIf Resto_Rateado < 0 Then
                                                ' Example: 200 over 3 rows gives a share of 66,67
                                                ' and a leftover of -1 cent. The first written row
                                                ' gets 66,66 and the next two get 66,67, which
                                                ' totals 200,00.
                                                If Resto_Rateado * -1 >= Parcelas_Gravadas Then
                                                    Redutor = -0.01
                                                Else
                                                    Redutor = 0
                                                End If
                                            End If

                                            ' PROCURAR SE TEM RATEIO PARA AS PARCELAS MENORES DO QUE A PRIMEIRA
                                            Select Case Formulario.Name
                                                ' The written value is share + cent adjustment +
                                                ' fixed surcharge, converted to text under the
                                                ' current culture. Commas are then replaced by dots
                                                ' for SQL. For example, 33,33 + 0,01 + 2 gives
                                                ' "35,34", which becomes 35.34. The installment
                                                ' number comes from the grid cell.
                                                Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_LANCAMENTO = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                ' Payable titles use the same statement shape as
                                                ' receivables. Paid rows were already skipped by
                                                ' ValidarParcelaPossuiBaixa, so no join on the
                                                ' payments table is needed here.
                                                Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_LANCAMENTO = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                Case "frm_Notas_Faturamento_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_LANCAMENTO = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                ' From here the WHERE key column changes by table
                                                ' (CD_NOTA, CD_ENTRADA, CD_ORDEM_COMPRA, CD_PEDIDO,
                                                ' CD_ORCAMENTO), but each one receives
                                                ' Cod_Lancamento.
                                                Case "frm_Outras_Notas_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_NOTA = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                Case "frm_NotaFiscal_Entrada_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_ENTRADA = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                Case "frm_Compras_Ordem_Compra_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_ORDEM_COMPRA = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                Case "frm_Pedidos_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_PEDIDO = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                Case "frm_Orcamentos_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_ORCAMENTO = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                ' A form name matching none of these cases still
                                                ' runs the loop and the share arithmetic, but no
                                                ' statement is executed.
                                                Case "frm_Financeiro_Projecoes_Parcelas"
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS SET VL_PARCELA = " & _
                                                                              Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") & _
                                                                              " WHERE CD_LANCAMENTO = " & Cod_Lancamento & _
                                                                              " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                            End Select
                                        End If

                                    End If

                                Else

                                    ' APRESENTOU ERRO QUANDO ALTEROU PARA O MESMO VALOR DA PRIMEIRA PARCELA
                                    ' 22/02/2018

                                    If Vl_Titulo > 0 Then
                                        ' The deletion path divides by the grid row count minus
                                        ' the paid installment count. For example, a total of 300
                                        ' with 100 already paid leaves 200; with 3 grid rows, 1 of
                                        ' them paid, each unpaid share is 200 / 2 = 100.
                                        Valor_Rateado_Parcelas_Baixadas = Format(Vl_Titulo / (Data_Grid.RowCount - Objeto_Parcelas_Baixadas.QuantidadeParcelasBaixadas), "0.00") ' VALOR INTEIRO
                                        ' Same text trim as on the edit path, under the same
                                        ' comma-decimal expectation. A value already at cents
                                        ' passes through unchanged.
                                        Valor_Rateado_Parcelas_Baixadas = Left(Valor_Rateado_Parcelas_Baixadas, InStr(1, Format(Valor_Rateado_Parcelas_Baixadas, "Standard"), ",") + 2)
                                        ' For example, 200 over 3 rows with none paid gives a
                                        ' share of 66,67 and a leftover of 200 - 200,01 = -0,01,
                                        ' which becomes -1 cent below.
                                        Resto_Rateado_Parcelas_Baixadas = Format(Vl_Titulo - (Valor_Rateado_Parcelas_Baixadas * (Data_Grid.RowCount - Objeto_Parcelas_Baixadas.QuantidadeParcelasBaixadas)), "0.00") ' VALOR RESTANTE
                                        ' Rounding to whole cents removes the binary remainder of
                                        ' the double subtraction, so 0,01 becomes exactly 1.
                                        Resto_Rateado_Parcelas_Baixadas = Math.Round(Resto_Rateado_Parcelas_Baixadas * 100)
                                    End If

                                    ' Same first-row rule as the edit path. Here grid row 1 is
                                    ' always visited, so with the flag False the first row never
                                    ' gets the fixed surcharge.
                                    If X_Calcular_Adicional_Primeira_Parcela = False Then

                                        If i = 1 Then
                                            Vl_Temp_Outras_Parcelas_Adicional = 0
                                        Else
                                            Vl_Temp_Outras_Parcelas_Adicional = Vl_Adicional_Parcelas
                                        End If

                                    End If

                                    ' Leftover cents go to grid positions 1 up to the leftover
                                    ' in cents, applied to the deletion share.
                                    If Resto_Rateado_Parcelas_Baixadas > 0 Then
                                        ' Cents follow grid position i, not a count of rows
                                        ' written. For example, 2 leftover cents over 4 rows give
                                        ' +0,01 to grid rows 1 and 2 and nothing to rows 3 and 4.
                                        If Resto_Rateado_Parcelas_Baixadas >= i Then
                                            Redutor_Parcelas_Baixadas = 0.01
                                        Else
                                            Redutor_Parcelas_Baixadas = 0
                                        End If
                                    ElseIf Resto_Rateado_Parcelas_Baixadas < 0 Then
                                        ' For example, a leftover of -1 cent over 3 rows makes
                                        ' grid row 1 one cent lower, as in 66,66 + 66,67 + 66,67 =
                                        ' 200.
                                        If Resto_Rateado_Parcelas_Baixadas * -1 >= i Then
                                            Redutor_Parcelas_Baixadas = -0.01
                                        Else
                                            Redutor_Parcelas_Baixadas = 0
                                        End If
                                    End If

                                    ' PROCURAR SE TEM RATEIO PARA AS PARCELAS MENORES DO QUE A PRIMEIRA
                                    Select Case Formulario.Name
                                        ' The LEFT JOIN with the payments table plus IS NULL
                                        ' limits the update to installments with no payment row. A
                                        ' paid grid row is visited, but its value stays as stored.
                                        ' String.Format fills the value, launch code and
                                        ' installment number.
                                        Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                            ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = {0} " &
                                                                                    "FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                                                                    "LEFT JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS ON TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                                                                    "AND TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                                                                    "WHERE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = {1} " &
                                                                                    "AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = {2} " &
                                                                                    "AND TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO IS NULL ",
                                                                                    Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", "."),
                                                                                    Cod_Lancamento,
                                                                                    Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value))
                                        ' Payable titles use the same payment-table guard, with
                                        ' the APAGAR payment table joined on launch code and
                                        ' installment number.
                                        Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                            ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET VL_PARCELA = {0} " &
                                                                                    "FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                                                                    "LEFT JOIN TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS ON TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO " &
                                                                                    "AND TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA " &
                                                                                    "WHERE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = {1} " &
                                                                                    "AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA = {2} " &
                                                                                    "AND TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO IS NULL ",
                                                                                    Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", "."),
                                                                                    Cod_Lancamento,
                                                                                    Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value))
                                        ' For these tables the deletion path executes the update
                                        ' for every grid row, with no payment-table condition.
                                        Case "frm_Notas_Faturamento_Parcelas"
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET VL_PARCELA = " &
                                                                      Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                      " WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                                                                      " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                        Case "frm_Outras_Notas_Parcelas"
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_PARCELAS SET VL_PARCELA = " &
                                                                      Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                      " WHERE CD_NOTA = " & Cod_Lancamento &
                                                                      " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                        Case "frm_NotaFiscal_Entrada_Parcelas"
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS SET VL_PARCELA = " &
                                                                      Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                      " WHERE CD_ENTRADA = " & Cod_Lancamento &
                                                                      " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                        Case "frm_Compras_Ordem_Compra_Parcelas"
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS SET VL_PARCELA = " &
                                                                      Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                      " WHERE CD_ORDEM_COMPRA = " & Cod_Lancamento &
                                                                      " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                        Case "frm_Pedidos_Parcelas"
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_PARCELAS SET VL_PARCELA = " &
                                                                      Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                      " WHERE CD_PEDIDO = " & Cod_Lancamento &
                                                                      " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                        Case "frm_Orcamentos_Parcelas"
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_PARCELAS SET VL_PARCELA = " &
                                                                      Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                      " WHERE CD_ORCAMENTO = " & Cod_Lancamento &
                                                                      " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                        Case "frm_Financeiro_Projecoes_Parcelas"
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS SET VL_PARCELA = " &
                                                                      Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                      " WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                                                                      " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                    End Select

                                End If

                            Next

                        End If

                    ElseIf Nr_Metodo_Recalcular_Parcelas = 2 Then

                        ' Method 2 runs the same recalculation as method 1, but only when the
                        ' payment form's X_VERIFICA_PARCELAS field converts to True. Otherwise
                        ' nothing is written and only the status is reset.
                        If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "X_VERIFICA_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento, "", "")) = True Then

                            ' From here to the end of this branch, each step matches method 1:
                            ' lookup, earlier-installment sum, surcharges, subtraction, then the
                            ' row loop.
                            Bar_Status.Text = "Aguarde... Buscando Valor da Parcela Atual."
                            Application.DoEvents()

                            ' Stored value of the edited installment for method 2. Every supported
                            ' form maps to the same table and key column as in method 1.
                            Dim Vl_Parcela_Pesquisada As String = ""
                            Select Case Formulario.Name

                                Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                                Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                                Case "frm_Notas_Faturamento_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                                Case "frm_Outras_Notas_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_NOTAS_EMITIDAS_PARCELAS", "CD_NOTA = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                                Case "frm_NotaFiscal_Entrada_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                                Case "frm_Compras_Ordem_Compra_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_COMPRAS_ORDEM_COMPRA_PARCELAS", "CD_ORDEM_COMPRA = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                                Case "frm_Pedidos_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_PEDIDOS_PARCELAS", "CD_PEDIDO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                                Case "frm_Orcamentos_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_ORCAMENTOS_PARCELAS", "CD_ORCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                                Case "frm_Financeiro_Projecoes_Parcelas"
                                    Vl_Parcela_Pesquisada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, "VL_PARCELA", "TBL_FINANCEIRO_PROJECOES_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Nr_Parcela, "", "")

                            End Select

                            ' Unmatched form names or missing rows give "0" here too, so the zero
                            ' case of the comparison below applies.
                            If Not IsNumeric(Vl_Parcela_Pesquisada) Then
                                Vl_Parcela_Pesquisada = "0"
                            End If

                            Bar_Status.Text = "Aguarde... Somando Diferença Parcelas."
                            Application.DoEvents()

                            ' Earlier installments are summed as in method 1. The receivable and
                            ' payable sums come from the repository query; the rest use a strict
                            ' less-than on NR_PARCELA.
                            Dim Vl_Parcelas_Anteriores As String = "0"
                            Select Case Formulario.Name

                                Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                    Vl_Parcelas_Anteriores = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(GerarSqlPesquisaValorParcelasAReceberMenoresSemBaixa(Cod_Lancamento, Nr_Parcela))

                                Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                    Vl_Parcelas_Anteriores = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(GerarSqlPesquisaValorParcelasAPagarMenoresSemBaixa(Cod_Lancamento, Nr_Parcela))

                                Case "frm_Notas_Faturamento_Parcelas"
                                    Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                                Case "frm_Outras_Notas_Parcelas"
                                    Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_NOTAS_EMITIDAS_PARCELAS", "CD_NOTA = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                                Case "frm_NotaFiscal_Entrada_Parcelas"
                                    Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                                Case "frm_Compras_Ordem_Compra_Parcelas"
                                    Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_COMPRAS_ORDEM_COMPRA_PARCELAS", "CD_ORDEM_COMPRA = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                                Case "frm_Pedidos_Parcelas"
                                    Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_PEDIDOS_PARCELAS", "CD_PEDIDO = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                                Case "frm_Orcamentos_Parcelas"
                                    Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_ORCAMENTOS_PARCELAS", "CD_ORCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                                Case "frm_Financeiro_Projecoes_Parcelas"
                                    Vl_Parcelas_Anteriores = Sum_Campo_Tabela("VL_PARCELA", "TBL_FINANCEIRO_PROJECOES_PARCELAS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA < " & Nr_Parcela)

                            End Select
                            If Not IsNumeric(Vl_Parcelas_Anteriores) Then
                                Vl_Parcelas_Anteriores = "0"
                            End If

                            ' Same gate as method 1. For example, stored 80,00 and passed 80,00
                            ' skips the recalculation, while stored 80,00 and passed 75,00 runs it
                            ' using 80,00.
                            If CDbl(Vl_Parcela_Pesquisada) <> CDbl(Vl_Parcela_Atualizada) Or _
                               ((CDbl(Vl_Parcela_Pesquisada) = 0 And CDbl(Vl_Parcela_Atualizada) = 0)) Then

                                ' The stored value replaces the caller's value before it is
                                ' subtracted from the total.
                                Vl_Parcela_Atualizada = Vl_Parcela_Pesquisada


                                ' TOTAL DO TITULO
                                Dim Vl_Titulo As Double = CDbl(Vl_Total_Titulo)

                                ' ADICIONAL PARCELAS
                                Dim Vl_Adicional_Parcelas As String = ""
                                Dim Pr_Adicional_Parcelas As String = ""
                                ' Defaults to True, as in method 1, so a missing payment form row
                                ' gives every written row the fixed surcharge, which is then "0".
                                Dim X_Calcular_Adicional_Primeira_Parcela As Boolean = True

                                ' As in method 1, this stage reports on the main form's label, not
                                ' on Bar_Status.
                                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Forma de Pagamento."
                                Application.DoEvents()

                                ' Reads the surcharge settings of the same payment form id through
                                ' a client-side recordset, so RecordCount is reliable.
                                Dim Rst_Parcelas_Forma_Pagamento As ADODB.Recordset = New ADODB.Recordset
                                Dim StSql_Parcelas_Forma_Pagamento As String = ""
                                With Rst_Parcelas_Forma_Pagamento
                                    .ActiveConnection = ConexaoBd.CnBanco
                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                    StSql_Parcelas_Forma_Pagamento = "SELECT VL_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS, X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA, X_ENTRADA_VALOR, X_ENTRADA_PERCENTUAL " &
                                                                     "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                                                                     "WHERE (CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento & ")"
                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Parcelas_Forma_Pagamento, StSql_Parcelas_Forma_Pagamento)
                                    StSql_Parcelas_Forma_Pagamento = String.Empty

                                    ' With no matching row, the surcharges stay empty and become
                                    ' "0" below.
                                    If .RecordCount > 0 Then
                                        Vl_Adicional_Parcelas = .Fields("VL_ADICIONAL_PARCELAS").Value
                                        Pr_Adicional_Parcelas = .Fields("PR_ADICIONAL_PARCELAS").Value
                                        Dim X_Entrada_Percentual As Boolean = .Fields("X_ENTRADA_PERCENTUAL").Value
                                        Dim X_Entrada_Valor As Boolean = .Fields("X_ENTRADA_VALOR").Value
                                        ' Converted with CBool here. In method 1 the same field is
                                        ' assigned by implicit conversion.
                                        X_Calcular_Adicional_Primeira_Parcela = CBool(.Fields("X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA").Value)
                                    End If
                                    .Close()
                                End With
                                Rst_Parcelas_Forma_Pagamento = Nothing

                                ' Empty or non-numeric surcharges become "0" so the CDbl calls
                                ' below do not fail on them.
                                If Not IsNumeric(Vl_Adicional_Parcelas) Then
                                    Vl_Adicional_Parcelas = "0"
                                End If
                                If Not IsNumeric(Pr_Adicional_Parcelas) Then
                                    Pr_Adicional_Parcelas = "0"
                                End If

                                ' APLICA ADICIONAL SE TIVER
                                If CDbl(Pr_Adicional_Parcelas) > 0 Then
                                    ' For example, a total of 500 with 2 percent becomes 510
                                    ' before any installment is subtracted.
                                    Vl_Titulo = Vl_Titulo + ((Vl_Titulo * CDbl(Pr_Adicional_Parcelas)) / 100)
                                End If

                                ' INDEPENDENTEMENTE DA SITUACAO DO ADICIONAL PARCELA, SEMPRE DIMINUI O VALOR DA PRIMEIRA PARCELA
                                ' SE DELETOU UMA PARCELA, JA DIMINUI DO VALOR DO TITULO
                                If Not X_Deletou Then
                                    ' APENAS SE NAO ESTIVER DELETANDO UMA PARCELA
                                    Vl_Titulo = Vl_Titulo - CDbl(Vl_Parcela_Atualizada) - CDbl(Vl_Parcelas_Anteriores)
                                End If

                                Bar_Status.Text = "Aguarde... Atualizando Valor Outras Parcelas."
                                Application.DoEvents()

                                ' As in method 1, this starts at the configured fixed surcharge
                                ' and is only toggled when the first-row flag is False.
                                Dim Vl_Temp_Outras_Parcelas_Adicional As String = Vl_Adicional_Parcelas

                                ' BUSCAR QTDE PARCELAS BAIXADAS E VALORES BAIXADOS
                                Dim Objeto_Parcelas_Baixadas = BuscarParcelasBaixadas(Formulario.Name, Cod_Lancamento)
                                ' Nao_Atualizar is only fetched on the edit path. The deletion
                                ' path's divisor uses the paid count instead.
                                Dim Nao_Atualizar As Integer = 0
                                If Not X_Deletou Then
                                    Nao_Atualizar = RetornarParcelasNaoAtualizaveis(Data_Grid, Nr_Parcela, Formulario.Name, Cod_Lancamento)
                                End If
                                ' Subtracts the paid total on both paths. For example, 510 - 100
                                ' stored - 0 earlier - 60 paid leaves 350 to spread on the edit
                                ' path.
                                Vl_Titulo = Vl_Titulo - Objeto_Parcelas_Baixadas.ValorTotalParcelasBaixadas

                                ' VL_TITULO = TOTAL TITULO - VL PRIMEIRA PARCELA - PARCELAS COM MOVTO

                                ' SOMAR OUTRAS PARCELAS 
                                For i As Integer = 1 To Data_Grid.RowCount
                                    ' APENAS AS PARCELAS ACIMA DA ATUAL
                                    If Not X_Deletou Then
                                        ' Only grid rows numbered above the edited installment are
                                        ' candidates for rewriting.
                                        If Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value > Nr_Parcela Then
                                            ' Paid rows are skipped and not counted, so the cent
                                            ' order ignores them.
                                            If Not ValidarParcelaPossuiBaixa(Formulario.Name, Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value, Cod_Lancamento) Then
                                                Parcelas_Gravadas += 1
                                                ' With the 350 example and a divisor of 3, the share
                                                ' is 116,67 and the leftover is 350 - 350,01 = -1
                                                ' cent, so the first written row becomes 116,66.
                                                If Vl_Titulo > 0 Then
                                                    ' The divisor is the grid row count minus
                                                    ' Nao_Atualizar, the same as in method 1.
                                                    Valor_Rateado = Format(Vl_Titulo / (Data_Grid.RowCount - Nao_Atualizar), "0.00") ' VALOR INTEIRO
                                                    ' Same comma-based trim as in method 1. A value
                                                    ' already at cents is left unchanged.
                                                    Valor_Rateado = Left(Valor_Rateado, InStr(1, Format(Valor_Rateado, "Standard"), ",") + 2)
                                                    Resto_Rateado = Format(Vl_Titulo - (Valor_Rateado * (Data_Grid.RowCount - Nao_Atualizar)), "0.00") ' VALOR RESTANTE
                                                    ' Converts the leftover to whole cents.
                                                    Resto_Rateado = Math.Round(Resto_Rateado * 100)
                                                    ' APENAS PARCEALS [ABAIXO DA PRIMEIRA ATE A ATUAL - EXCLUINDO], SE O CLIENTE NAO REALIZAR O CALCULO DE MO
                                                End If

                                                ' With the flag False, grid row 1 gets 0 as its
                                                ' surcharge and every other written row gets
                                                ' VL_ADICIONAL_PARCELAS.
                                                If X_Calcular_Adicional_Primeira_Parcela = False Then

                                                    If i = 1 Then
                                                        Vl_Temp_Outras_Parcelas_Adicional = 0
                                                    Else
                                                        Vl_Temp_Outras_Parcelas_Adicional = Vl_Adicional_Parcelas
                                                    End If

                                                End If

                                                ' Same cent rule as method 1, in the order rows
                                                ' are written.
                                                If Resto_Rateado > 0 Then
                                                    ' Example: a leftover of 1 cent gives +0,01 to the
                                                    ' first written row only, because the second has
                                                    ' count 2, which is greater than 1.
                                                    If Resto_Rateado >= Parcelas_Gravadas Then
                                                        Redutor = 0.01
                                                    Else
                                                        Redutor = 0
                                                    End If
                                                ElseIf Resto_Rateado < 0 Then
                                                    If Resto_Rateado * -1 >= Parcelas_Gravadas Then
                                                        Redutor = -0.01
                                                    Else
                                                        Redutor = 0
                                                    End If
                                                End If

                                                ' PROCURAR SE TEM RATEIO PARA AS PARCELAS MENORES DO QUE A PRIMEIRA
                                                Select Case Formulario.Name
                                                    ' The statement is built as in method 1: the value
                                                    ' is turned to text with commas replaced by dots,
                                                    ' keyed by launch code and the grid row's
                                                    ' installment number.
                                                    Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                    Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                    Case "frm_Notas_Faturamento_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                    Case "frm_Outras_Notas_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_NOTA = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                    Case "frm_NotaFiscal_Entrada_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_ENTRADA = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                    Case "frm_Compras_Ordem_Compra_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_ORDEM_COMPRA = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                    Case "frm_Pedidos_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_PEDIDO = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                    Case "frm_Orcamentos_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_ORCAMENTO = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                    Case "frm_Financeiro_Projecoes_Parcelas"
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS SET VL_PARCELA = " &
                                                                                  Replace(Valor_Rateado + Redutor + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                                  " WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                                                                                  " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                                End Select
                                            End If

                                        End If

                                    Else

                                        ' APRESENTOU ERRO QUANDO ALTEROU PARA O MESMO VALOR DA PRIMEIRA PARCELA
                                        ' 22/02/2018

                                        If Vl_Titulo > 0 Then
                                            ' Deletion path of method 2: the remaining total, less
                                            ' paid installments, is divided over unpaid rows. For
                                            ' example, 400 over 5 rows with 1 paid gives 100 each.
                                            Valor_Rateado_Parcelas_Baixadas = Format(Vl_Titulo / (Data_Grid.RowCount - Objeto_Parcelas_Baixadas.QuantidadeParcelasBaixadas), "0.00") ' VALOR INTEIRO
                                            Valor_Rateado_Parcelas_Baixadas = Left(Valor_Rateado_Parcelas_Baixadas, InStr(1, Format(Valor_Rateado_Parcelas_Baixadas, "Standard"), ",") + 2)
                                            Resto_Rateado_Parcelas_Baixadas = Format(Vl_Titulo - (Valor_Rateado_Parcelas_Baixadas * (Data_Grid.RowCount - Objeto_Parcelas_Baixadas.QuantidadeParcelasBaixadas)), "0.00") ' VALOR RESTANTE
                                            Resto_Rateado_Parcelas_Baixadas = Math.Round(Resto_Rateado_Parcelas_Baixadas * 100)
                                        End If

                                        ' Grid row 1 is always visited on this path, so with the
                                        ' flag False it never receives the fixed surcharge.
                                        If X_Calcular_Adicional_Primeira_Parcela = False Then

                                            If i = 1 Then
                                                Vl_Temp_Outras_Parcelas_Adicional = 0
                                            Else
                                                Vl_Temp_Outras_Parcelas_Adicional = Vl_Adicional_Parcelas
                                            End If

                                        End If

                                        ' Cents go to grid rows 1 up to the leftover in cents. For
                                        ' example, 3 cents over 7 rows gives +0,01 to grid rows 1,
                                        ' 2 and 3.
                                        If Resto_Rateado_Parcelas_Baixadas > 0 Then
                                            If Resto_Rateado_Parcelas_Baixadas >= i Then
                                                Redutor_Parcelas_Baixadas = 0.01
                                            Else
                                                Redutor_Parcelas_Baixadas = 0
                                            End If
                                        ElseIf Resto_Rateado_Parcelas_Baixadas < 0 Then
                                            If Resto_Rateado_Parcelas_Baixadas * -1 >= i Then
                                                Redutor_Parcelas_Baixadas = -0.01
                                            Else
                                                Redutor_Parcelas_Baixadas = 0
                                            End If
                                        End If

                                        ' PROCURAR SE TEM RATEIO PARA AS PARCELAS MENORES DO QUE A PRIMEIRA
                                        Select Case Formulario.Name
                                            ' As in method 1, the join on the payments table
                                            ' leaves paid receivable installments at their stored
                                            ' value.
                                            Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                                ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = {0} " &
                                                                                        "FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                                                                        "LEFT JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS ON TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                                                                        "AND TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                                                                        "WHERE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = {1} " &
                                                                                        "AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = {2} " &
                                                                                        "AND TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO IS NULL ",
                                                                                        Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", "."),
                                                                                        Cod_Lancamento,
                                                                                        Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value))
                                            Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                                ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET VL_PARCELA = {0} " &
                                                                                        "FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                                                                        "LEFT JOIN TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS ON TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO " &
                                                                                        "AND TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA " &
                                                                                        "WHERE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = {1} " &
                                                                                        "AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA = {2} " &
                                                                                        "AND TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO IS NULL ",
                                                                                        Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", "."),
                                                                                        Cod_Lancamento,
                                                                                        Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value))
                                            ' As in method 1, these tables are updated for every
                                            ' grid row on the deletion path, with no payment
                                            ' check.
                                            Case "frm_Notas_Faturamento_Parcelas"
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET VL_PARCELA = " &
                                                                          Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                          " WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                                                                          " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                            Case "frm_Outras_Notas_Parcelas"
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_PARCELAS SET VL_PARCELA = " &
                                                                          Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                          " WHERE CD_NOTA = " & Cod_Lancamento &
                                                                          " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                            Case "frm_NotaFiscal_Entrada_Parcelas"
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS SET VL_PARCELA = " &
                                                                          Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                          " WHERE CD_ENTRADA = " & Cod_Lancamento &
                                                                          " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                            Case "frm_Compras_Ordem_Compra_Parcelas"
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS SET VL_PARCELA = " &
                                                                          Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                          " WHERE CD_ORDEM_COMPRA = " & Cod_Lancamento &
                                                                          " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                            Case "frm_Pedidos_Parcelas"
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_PARCELAS SET VL_PARCELA = " &
                                                                          Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                          " WHERE CD_PEDIDO = " & Cod_Lancamento &
                                                                          " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                            Case "frm_Orcamentos_Parcelas"
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_PARCELAS SET VL_PARCELA = " &
                                                                          Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                          " WHERE CD_ORCAMENTO = " & Cod_Lancamento &
                                                                          " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                            Case "frm_Financeiro_Projecoes_Parcelas"
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS SET VL_PARCELA = " &
                                                                          Replace(Valor_Rateado_Parcelas_Baixadas + Redutor_Parcelas_Baixadas + CDbl(Vl_Temp_Outras_Parcelas_Adicional), ",", ".") &
                                                                          " WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                                                                          " AND NR_PARCELA = " & Data_Grid.Rows(i - 1).Cells("NR_PARCELA").Value)
                                        End Select

                                    End If

                                Next

                            End If

                        End If

                    End If

                    ' Reached only when the Try body completes without an exception.
                    Loading_Fim(False)

                    ' Reset on success. After an exception, the label keeps whichever stage
                    ' message was last set.
                    Bar_Status.Text = "Pronto."

                Catch ex As Exception

                    ' The error message is passed with the method name appended. Rows already
                    ' updated before the failure keep their new values.
                    Trata_Erros(ex.Message.ToString & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

                End Try
            End If
        End If

    End Sub
#End Region


End Module
