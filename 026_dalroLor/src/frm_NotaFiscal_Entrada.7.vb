' Generates the installment rows of an incoming invoice from its payment form and writes them
' straight to TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS. Documento_Gera_Parcelas takes the invoice
' total and codes from the form's controls. It reads the payment form's flags and day offsets from
' the database, the withheld taxes when those flags ask for them, and the supplier's retention
' setting through _buscaEntidadeServico. The net total is split evenly across the day rows, with
' leftover cents spread over the first installments, unless the caller passes installments whose
' values override that split. Each due date starts at emission date plus the row's days and is
' handed to the weekend-due routine before the insert.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios.SpedFiscal
Imports Mivorio.Empresarial.Negocios.Cadastros

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when it runs to the end, even when no rows are written because the net total is
    ''' not positive or the payment form has no day rows. Returns False when the user stops on a
    ''' zero total or an exception is caught. When notasParcelas has entries, their values and due
    ''' dates take precedence over the computed ones.
    ''' </summary>
    Private Function Documento_Gera_Parcelas(Optional notasParcelas As List(Of NotaCompraParcela) = Nothing) As Boolean
        Try
            ' Implicit conversion of the text box: a non-numeric value throws and ends in the
            ' Catch, giving False.
            Dim vl_TotalGeral As Double = ed_VlTotalNF.Text

            ' Answering Yes lets the method continue, but a zero total then skips the installment
            ' block and returns True without inserting rows.
            If vl_TotalGeral = 0 Then
                If MsgBox("Valor Total do Lançamento Igual a Zero!" & vbCrLf & "Continuar com o Procedimento?",
                          vbCritical + vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Documento_Gera_Parcelas = False
                    Exit Function
                End If
            End If

            Dim vl_RetidoGeral As String = ""
            Dim Entrada_Valor As Boolean = False
            Dim Deduz_Retencao_Parcelas As Boolean = False
            Dim DeduzRetencoesDaPrimeiraParcela As Boolean = False
            Dim Percentual_Parcela As Double
            Dim Parcela_Financeira As Double
            Dim Parcela_Adicional As Double
            Dim vl_BaseParcelas As Double
            Dim Rs_Parcelas As New ADODB.Recordset
            Dim vl_Tabela As String = ""
            Dim DescontarRetencao As Boolean
            Dim Gerar_Diferenca_Primeira_Parcela As Boolean

            frm_Principal.st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
            ' DoEvents lets the status label repaint before each blocking database call.
            System.Windows.Forms.Application.DoEvents()

            ' The weekend-due method is read once and reused for every installment's due date. A
            ' missing or non-numeric value falls back to "0" just below.
            Dim NrMetodoTituloVencidoFimSemana As String =
                Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA",
                                            "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text), "", "")

            If Not IsNumeric(NrMetodoTituloVencidoFimSemana) Then
                NrMetodoTituloVencidoFimSemana = "0"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Pagamento."
            System.Windows.Forms.Application.DoEvents()

            With Rs_Parcelas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                vl_Tabela =
                    "SELECT " &
                        "X_ENTRADA_PERCENTUAL, " &
                        "X_DESCONTA_RETENCAO_PARCELAS, " &
                        "X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA, " &
                        "X_GERAR_DIFERENCA_PRIMEIRA_PARCELA " &
                    "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                    "WHERE (CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text) & ")"

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs_Parcelas, vl_Tabela)

                vl_Tabela = String.Empty

                ' If the payment form has no row, all flags stay False, so no retention is queried
                ' or deducted.
                If .RecordCount > 0 Then
                    Entrada_Valor = .Fields("X_ENTRADA_PERCENTUAL").Value
                    Deduz_Retencao_Parcelas = .Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
                    DeduzRetencoesDaPrimeiraParcela = .Fields("X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA").Value
                    Gerar_Diferenca_Primeira_Parcela = .Fields("X_GERAR_DIFERENCA_PRIMEIRA_PARCELA").Value
                End If

                .Close()
            End With
            Rs_Parcelas = Nothing

            ' Withheld taxes are summed only when one of the two payment-form flags asks for it.
            ' Otherwise vl_RetidoGeral stays empty and becomes "0" further down.
            If Deduz_Retencao_Parcelas OrElse DeduzRetencoesDaPrimeiraParcela Then
                Dim Rs_Retido As New ADODB.Recordset

                With Rs_Retido
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' ISNULL on each column and on the SUM makes an entry with no retained rows,
                    ' or only nulls, yield 0 rather than NULL.
                    vl_Tabela =
                        "SELECT ISNULL(SUM(ISNULL(VL_INSS,0) + ISNULL(VL_ISSQN,0) + ISNULL(VL_IRRF,0) + ISNULL(VL_PIS,0) + ISNULL(VL_COFINS,0) + ISNULL(VL_CSLL,0)),0) AS VL_RETIDO " &
                        "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO " &
                        "WHERE (CD_ENTRADA = " & CLng(lbl_Cod.Text) & ")"

                    Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs_Retido, vl_Tabela)

                    vl_Tabela = String.Empty

                    If .RecordCount > 0 Then
                        vl_RetidoGeral = CDbl(.Fields("VL_RETIDO").Value)
                    End If

                    .Close()
                End With
                Rs_Retido = Nothing
            End If

            ' The supplier's flag decides whether the retention is added to the installment base
            ' or subtracted from the total.
            DescontarRetencao = _buscaEntidadeServico.BuscarEntidade(txt_Fornecedor.Text).DescontarRetencaoFornecedorTotalNota

            If Not IsNumeric(vl_RetidoGeral) Then
                vl_RetidoGeral = "0"
            End If

            ' Example with total 1000 and retention 100: with DescontarRetencao the base is 1100
            ' and the total stays 1000, because vl_RetidoGeral is zeroed next. Without it the base
            ' is 1000 and the total becomes 900. vl_RetidoParcelado keeps the 100 in both cases
            ' for the first-installment deduction.
            vl_BaseParcelas = CDbl(vl_TotalGeral) + (If(DescontarRetencao, CDbl(vl_RetidoGeral), 0))
            Dim vl_RetidoParcelado = CDbl(vl_RetidoGeral)

            If DescontarRetencao Then
                vl_RetidoGeral = "0"
            End If

            ' A total at or below the retention ends up not positive, so the next check skips
            ' installment generation entirely.
            If vl_TotalGeral > 0 Then
                vl_TotalGeral = vl_TotalGeral - CDbl(vl_RetidoGeral)
            End If

            If vl_TotalGeral > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                System.Windows.Forms.Application.DoEvents()

                Dim Rs_Forma_Dias As New ADODB.Recordset

                With Rs_Forma_Dias
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    vl_Tabela =
                        "SELECT CD_ITEM, NR_DIAS " &
                        "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " &
                        "WHERE (CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text) & ")"

                    Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs_Forma_Dias, vl_Tabela)

                    vl_Tabela = String.Empty

                    If Rs_Forma_Dias.RecordCount > 0 Then
                        Dim vl_DiferencaRetencaoParcelada As Double = vl_RetidoParcelado
                        ' Per-installment share of the base, rounded to cents, used only by the
                        ' path that takes retention out of the first installments.
                        Dim parcelaAPartirDaNotaFiscal As Double = Math.Round(vl_BaseParcelas / Rs_Forma_Dias.RecordCount, 2)

                        If vl_TotalGeral > 0 Then
                            ' Even split of the net total, rounded to cents: 100 over 3 rows gives
                            ' 33.33.
                            Percentual_Parcela = CDbl(Format(vl_TotalGeral / Rs_Forma_Dias.RecordCount, "0.00"))
                            ' Cuts the text of the value at the position of the comma in its
                            ' "Standard" rendering plus two characters, before the remainder is
                            ' computed from it.
                            Percentual_Parcela = Strings.Left(CStr(Percentual_Parcela), InStr(1, Format(Percentual_Parcela, "Standard"), ",") + 2)
                            ' Remainder left after the split: 100 - 33.33 * 3 = 0.01.
                            Parcela_Financeira = CDbl(Format(vl_TotalGeral - Percentual_Parcela * Rs_Forma_Dias.RecordCount, "0.00"))
                            ' Turned into whole cents, here 1. It can be negative: 200 over 3
                            ' gives 66.67 each and a remainder of -1 cent.
                            Parcela_Financeira = Int(Parcela_Financeira * 100)
                        End If

                        If Percentual_Parcela > 0 Then
                            While Not Rs_Forma_Dias.EOF
                                ' Leftover cents go one each to the first installments, since
                                ' AbsolutePosition is 1-based. A remainder of 1 gives 33.34,
                                ' 33.33, 33.33, and -1 gives 66.66, 66.67, 66.67. With a zero
                                ' remainder, Parcela_Adicional keeps its previous value, initially
                                ' 0.
                                If notasParcelas Is Nothing OrElse notasParcelas.Count = 0 Then
                                    If Parcela_Financeira > 0 Then
                                        If Parcela_Financeira >= Rs_Forma_Dias.AbsolutePosition Then
                                            Parcela_Adicional = 0.01
                                        Else
                                            Parcela_Adicional = 0.00
                                        End If
                                    ElseIf Parcela_Financeira < 0 Then
                                        If (Parcela_Financeira * -1) >= Rs_Forma_Dias.AbsolutePosition Then
                                            Parcela_Adicional = -0.01
                                        Else
                                            Parcela_Adicional = 0.00
                                        End If
                                    End If

                                    ' Retention is consumed from the earliest installments. With
                                    ' base 300 over 3 (100 each) and retention 150, the first
                                    ' becomes 0 and the second 50. Later items fall to the even
                                    ' split below once the remaining retention reaches 0.
                                    If DeduzRetencoesDaPrimeiraParcela Then
                                        If Not vl_DiferencaRetencaoParcelada <= 0 Then
                                            If vl_DiferencaRetencaoParcelada >= parcelaAPartirDaNotaFiscal Then
                                                Percentual_Parcela = 0
                                                vl_DiferencaRetencaoParcelada = vl_DiferencaRetencaoParcelada - parcelaAPartirDaNotaFiscal
                                            Else
                                                Percentual_Parcela = Format(parcelaAPartirDaNotaFiscal - vl_DiferencaRetencaoParcelada, "0.00")
                                                vl_DiferencaRetencaoParcelada = 0
                                            End If
                                        Else
                                            ' Once no retention remains, item 1 pays its share
                                            ' minus vl_RetidoParcelado and other items the base
                                            ' share rounded to cents. Base 100 over 3 with no
                                            ' retention gives 33.33 for each.
                                            Percentual_Parcela = If(Rs_Forma_Dias.Fields("Cd_Item").Value = 1,
                                                                    Format(((vl_BaseParcelas / Rs_Forma_Dias.RecordCount) - vl_RetidoParcelado), "0.00"),
                                                                    Format(vl_BaseParcelas / Rs_Forma_Dias.RecordCount, "0.00"))

                                            ' For item 1 this is what is left of the base after
                                            ' the rounded first share, the retention and the
                                            ' unrounded other shares: 100 - (33.33 + 0 +
                                            ' 66.666...) ≈ 0.0033. Other items get 0.
                                            Parcela_Financeira = If(Rs_Forma_Dias.Fields("Cd_Item").Value = 1,
                                                                    CDbl((vl_BaseParcelas) - (Percentual_Parcela + vl_RetidoParcelado + (vl_BaseParcelas / Rs_Forma_Dias.RecordCount * (Rs_Forma_Dias.RecordCount - 1)))),
                                                                    "00")

                                            ' Only the sign of that residue matters; the positive
                                            ' one above adds a cent, so item 1 becomes 33.34 and
                                            ' the total 100.00.
                                            Parcela_Adicional = If(Parcela_Financeira < 0,
                                                        -0.01,
                                                        If(Parcela_Financeira > 0, 0.01, 0.00))
                                        End If
                                    End If
                                Else
                                    ' Caller-supplied values replace the computed split and get no
                                    ' cent adjustment. A CD_ITEM with no matching entry yields 0.
                                    ' The loop still runs only when the computed net total and
                                    ' split are positive.
                                    Dim parcelasNota = notasParcelas.Where(Function(parcela) parcela.NumeroParcela = Rs_Forma_Dias.Fields("CD_ITEM").Value).Select(Function(parcela) parcela.ValorParcela).FirstOrDefault

                                    Percentual_Parcela = CDbl(Format(parcelasNota, "0.00"))
                                    Parcela_Adicional = 0
                                End If

                                ' The default due date is the emission date plus the day row's
                                ' NR_DIAS.
                                Dim vencimento As DateTime = CDate(txt_DtEmissao.Text).AddDays(CDbl(Rs_Forma_Dias.Fields("Nr_Dias").Value))
                                Dim vencimentoDaNota As DateTime = Nothing

                                ' A caller due date is used only when one exists for this CD_ITEM
                                ' and falls on a different day. A same-day match or a missing
                                ' entry (DateTime default) leaves the computed date.
                                If notasParcelas?.Count > 0 Then
                                    Dim numeroParcela = Rs_Forma_Dias.Fields("CD_ITEM").Value

                                    vencimentoDaNota =
                                        notasParcelas.Where(Function(parcela) parcela.NumeroParcela = numeroParcela).Select(Function(parcela) parcela.DataVencimento).FirstOrDefault

                                    If vencimento.Date.Equals(vencimentoDaNota.Date) Then
                                        vencimentoDaNota = Nothing
                                    End If
                                End If

                                ' The chosen date is held as text and converted back with CDate
                                ' when the insert is built.
                                Dim dataVencimento As String = If(vencimentoDaNota <> DateTime.MinValue, vencimentoDaNota, vencimento)

                                ' Receives the weekend method read at the start, the payment form
                                ' code and the date text; the insert below reads dataVencimento
                                ' after this call.
                                Procedures.Calcula_Vencimento_Titulo_Fim_Semana(Me,
                                                                                NrMetodoTituloVencidoFimSemana,
                                                                                txt_FrPagto.Text, dataVencimento)

                                ' AndAlso reads txt_VlCotacao only when a currency is set. The
                                ' foreign amount is the value divided by the rate; for example,
                                ' 500 at rate 5 stores 100.
                                If IsNumeric(txt_Moeda.Text) AndAlso CDbl(txt_VlCotacao.Text) > 0 Then
                                    ' Besides the columns of the other branch, this insert also
                                    ' fills VL_PARCELA_MOEDA. Amounts come from CStr with the
                                    ' comma replaced by a dot, so the database reads them as
                                    ' decimals. DT_ATUALIZACAO is the server time plus the row's
                                    ' days.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " &
                                                  "( " &
                                                   "CD_ENTRADA, " &
                                                   "CD_USUARIO, " &
                                                   "CD_USUARIOAT, " &
                                                   "NR_PARCELA, " &
                                                   "DT_ATUALIZACAO, " &
                                                   "DT_VENCIMENTO, " &
                                                   "VL_PARCELA, " &
                                                   "VL_PARCELA_MOEDA, " &
                                                   "CD_CARTEIRA, " &
                                                   "DS_CODIGO_BARRA, " &
                                                   "DS_LINHA_DIGITAVEL " &
                                                   ") " &
                                                   "VALUES " &
                                                   "( " &
                                                   CLng(lbl_Cod.Text) & ", " &
                                                   Codigo_Usuario & ", " &
                                                   Codigo_Usuario & ", " &
                                                   Rs_Forma_Dias.Fields("CD_ITEM").Value & ", " &
                                                   "CONVERT(DATETIME, '" & Format(Funcoes.Busca_DataHora_Servidor(4).AddDays(CDbl(Rs_Forma_Dias.Fields("Nr_Dias").Value)), "yyyy/MM/dd HH:mm:ss") & "',102), " &
                                                   "CONVERT(DATETIME, '" & Format(CDate(dataVencimento), "yyyy/MM/dd") & "',102), " &
                                                   Replace(CStr(Percentual_Parcela + Parcela_Adicional), ",", ".") & ", " &
                                                   Replace(CStr(((Percentual_Parcela + Parcela_Adicional) / CDbl(txt_VlCotacao.Text))), ",", ".") & ", " &
                                                   CLng(txt_Carteira.Text) & ", " &
                                                   "Null, " &
                                                   "Null" &
                                                   ")")
                                Else
                                    ' Same row without the foreign-currency amount, used when no
                                    ' numeric currency code is set or the rate is not positive.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " &
                                                      "( " &
                                                       "CD_ENTRADA, " &
                                                       "CD_USUARIO, " &
                                                       "CD_USUARIOAT, " &
                                                       "NR_PARCELA, " &
                                                       "DT_ATUALIZACAO, " &
                                                       "DT_VENCIMENTO, " &
                                                       "VL_PARCELA, " &
                                                       "CD_CARTEIRA, " &
                                                       "DS_CODIGO_BARRA, " &
                                                       "DS_LINHA_DIGITAVEL " &
                                                       ") " &
                                                       "VALUES " &
                                                       "( " &
                                                       CLng(lbl_Cod.Text) & ", " &
                                                       Codigo_Usuario & ", " &
                                                       Codigo_Usuario & ", " &
                                                       Rs_Forma_Dias.Fields("CD_ITEM").Value & ", " &
                                                       "CONVERT(DATETIME, '" & Format(Funcoes.Busca_DataHora_Servidor(4).AddDays(CDbl(Rs_Forma_Dias.Fields("Nr_Dias").Value)), "yyyy/MM/dd HH:mm:ss") & "',102), " &
                                                       "CONVERT(DATETIME, '" & Format(CDate(dataVencimento), "yyyy/MM/dd") & "',102), " &
                                                       Replace(CStr(Percentual_Parcela + Parcela_Adicional), ",", ".") & ", " &
                                                       CLng(txt_Carteira.Text) & ", " &
                                                       "Null, " &
                                                       "Null" &
                                                       ")")
                                End If

                                ' Advancing the cursor ends the loop at EOF and moves
                                ' AbsolutePosition, which the cent distribution compares against.
                                Rs_Forma_Dias.MoveNext()
                            End While
                        Else
                            ' Reached when the net total is too small to give at least one cent
                            ' per installment after formatting; for example, 0.01 over 3 rows
                            ' gives 0.00.
                            MsgBox("Documento sem Valor Financeiro.", vbExclamation, My.Application.Info.Title)
                        End If

                        Percentual_Parcela = 0
                        Parcela_Financeira = 0
                        Parcela_Adicional = 0
                    End If

                    .Close()
                End With

                Rs_Forma_Dias = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

            ' Also reached when nothing was inserted, so True only means that no error occurred.
            Documento_Gera_Parcelas = True
        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name. Rows already inserted
            ' by earlier loop iterations are not removed here.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

            Documento_Gera_Parcelas = False
        End Try
    End Function

End Class
