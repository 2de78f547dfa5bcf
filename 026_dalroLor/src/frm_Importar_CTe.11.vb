' Splits a purchase entry's total into rows of TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS, one for
' each day-offset row of the chosen payment form. The entry and payment-form codes are normalised
' first. The total may be reduced by the entry's retained taxes, and only when both the form-level
' X_Descontar_Retidos flag and the payment form's own flag are set. The total is then divided
' evenly, and the leftover cents go one per installment starting from the first. Each due date is
' the emission date plus the row's days, handed to the weekend rule read from the payment form,
' while progress shows on frm_Principal's status bar.
Imports System.Globalization
Imports ADODB
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum Enum_Tempo As Byte
        Data = 1
    End Enum

    ''' <summary>
    ''' Returns False only when the user declines a zero total or when an exception occurs. A total
    ''' that ends at or below zero after retentions, or a payment form with no day rows, inserts
    ''' nothing and still returns True.
    ''' </summary>
    Private Function Documento_Gera_Parcelas(ByVal Cod_Entrada As String,
                                             ByVal Vl_TotalNF As String,
                                             ByVal Cd_Forma_Pagamento As String,
                                             ByVal DtEmissao As String) As Boolean

        Dim mValor_Unitario As Double
        Dim mValor_Parcela As Double
        Dim mValor_Total As Double
        ' mValor_Ajuste holds the signed rounding remainder in whole cents, and mValor_Parcela is
        ' the +0.01, -0.01 or 0 correction added to the current installment.
        Dim mValor_Ajuste As Double

        Try

            ' Passing both codes through Long.Parse and back leaves only an integer literal for
            ' the SQL strings built below. Text that is not an integer throws here and the method
            ' returns False through the Catch.
            Cod_Entrada = Long.Parse(Cod_Entrada, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
            Cd_Forma_Pagamento = Long.Parse(Cd_Forma_Pagamento, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)

            ' The String-to-Double conversion is implicit and uses the current culture, so
            ' non-numeric text throws and ends in the Catch.
            Dim Valor_Total_Documento As Double = Vl_TotalNF
            Dim X_Nr_Documento As String = ""
            ' The document number is read only to name the entry in the zero-total prompt.
            X_Nr_Documento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_DOCUMENTO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & CStr(Cod_Entrada), "", "")

            ' Only an exact zero prompts. A negative total passes silently and later produces no
            ' installments because of the later checks for a positive total.
            If Valor_Total_Documento = 0 Then
                If MsgBox("Valor Total do Documento " & X_Nr_Documento & " Igual a Zero!" & vbNewLine & "Continuar com o Procedimento?", vbCritical + vbDefaultButton2 + vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.No Then
                    Return False
                End If
            End If

            Dim X_Total_Retido As String = ""
            Dim X_Descontar_Retidos_Parcelas As Boolean = False

            Dim Wrs_Formas_Pagamento As New ADODB.Recordset

            Dim Wsql As String = ""
            Dim Y_Parcela_Vencimento_FimDeSemana As String  'PEGA DO CADASTRO DE FORMAS DE PAGAMENTO

            frm_Principal.st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
            ' DoEvents lets the status bar repaint before the blocking database calls that follow.
            System.Windows.Forms.Application.DoEvents()

            Y_Parcela_Vencimento_FimDeSemana = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                                                  "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA",
                                                                  "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento, "", "")

            ' A missing or non-numeric method falls back to "0" before it is passed to the weekend
            ' due-date calculation.
            If Not IsNumeric(Y_Parcela_Vencimento_FimDeSemana) Then
                Y_Parcela_Vencimento_FimDeSemana = "0"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Pagamento."
            System.Windows.Forms.Application.DoEvents()

            With Wrs_Formas_Pagamento
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' RecordCount checks in this method rely on.
                .CursorLocation = CursorLocationEnum.adUseClient

                Wsql = "SELECT X_ENTRADA_PERCENTUAL, X_DESCONTA_RETENCAO_PARCELAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Wrs_Formas_Pagamento, Wsql)
                Wsql = String.Empty

                If .RecordCount > 0 Then
                    ' If the payment form has no row, the flag stays False and retentions are not
                    ' deducted.
                    X_Descontar_Retidos_Parcelas = .Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
                End If

                Wrs_Formas_Pagamento.Close()
            End With

            Wrs_Formas_Pagamento = Nothing

            ' Retentions are summed only when the form-level X_Descontar_Retidos flag and the
            ' payment form's flag are both True.
            If X_Descontar_Retidos Then
                If X_Descontar_Retidos_Parcelas Then
                    Dim Wrs_Cons_Retidos As New ADODB.Recordset

                    With Wrs_Cons_Retidos
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' A NULL retention column counts as 0, and an entry with no retention rows
                        ' gives a total of 0.
                        Wsql = "SELECT ISNULL(SUM(ISNULL(VL_INSS,0) + ISNULL(VL_ISSQN,0) + ISNULL(VL_IRRF,0) + ISNULL(VL_PIS,0) + ISNULL(VL_COFINS,0) + ISNULL(VL_CSLL,0)),0) AS VL_RETIDO FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO" &
                               " WHERE (CD_ENTRADA = " & Cod_Entrada & ")"

                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Wrs_Cons_Retidos, Wsql)
                        Wsql = String.Empty

                        If .RecordCount > 0 Then
                            ' The CDbl result is stored back into a string variable. The ISNULL
                            ' wrapping makes the query return one row even when the entry has no
                            ' retentions.
                            X_Total_Retido = CDbl(.Fields("VL_RETIDO").Value)
                        End If

                        Wrs_Cons_Retidos.Close()
                    End With

                    Wrs_Cons_Retidos = Nothing
                End If
            End If

            ' When the retention query was skipped the string is still empty, so it becomes "0"
            ' for the subtraction.
            If Not IsNumeric(X_Total_Retido) Then
                X_Total_Retido = "0"
            End If

            ' Retentions are deducted only from a positive total. For example, a total of 1000.00
            ' with 150.00 retained leaves 850.00 to split.
            If Valor_Total_Documento > 0 Then
                Valor_Total_Documento = (Valor_Total_Documento - CDbl(X_Total_Retido))
            End If

            If Valor_Total_Documento > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                System.Windows.Forms.Application.DoEvents()

                Dim Wrs_Consulta_Parcelas As New ADODB.Recordset

                With Wrs_Consulta_Parcelas
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Wsql = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento & ")"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Wrs_Consulta_Parcelas, Wsql)
                    Wsql = String.Empty

                    If .RecordCount > 0 Then
                        If Valor_Total_Documento > 0 Then
                            ' Format rounds to two decimals and returns text such as "33,33",
                            ' which converts back to Double under the current culture. For
                            ' example, 100.00 over three rows gives 33.33.
                            mValor_Unitario = Format(Valor_Total_Documento / .RecordCount, "0.00")

                            ' Cuts the value's text two characters after the comma found in its
                            ' "Standard" format, so the unit value is kept to two decimals under a
                            ' comma-decimal culture.
                            mValor_Unitario = Strings.Left(CStr(mValor_Unitario), InStr(1, Format(mValor_Unitario, "Standard"), ",") + 2)

                            ' Takes the gap between the total and the sum of equal installments,
                            ' and the next line turns it into whole cents. For example, 100.00 - 3
                            ' × 33.33 = 0.01 gives 1, and 200.00 over three rows gives 66.67 each,
                            ' so 200.00 - 200.01 = -0.01 gives -1.
                            mValor_Ajuste = Format(Valor_Total_Documento - (mValor_Unitario * .RecordCount), "0.00")
                            mValor_Ajuste = Math.Round(mValor_Ajuste * 100)
                        End If

                        If mValor_Unitario > 0 Then
                            While Wrs_Consulta_Parcelas.EOF = False
                                ' AbsolutePosition is 1-based, so the first |mValor_Ajuste|
                                ' installments get one cent more or less and the rest get none.
                                ' With a remainder of 1 over three rows the values are 33.34,
                                ' 33.33 and 33.33. With a zero remainder neither branch runs and
                                ' mValor_Parcela keeps 0.
                                If mValor_Ajuste > 0 Then
                                    If mValor_Ajuste >= Wrs_Consulta_Parcelas.AbsolutePosition Then
                                        mValor_Parcela = 0.01
                                    Else
                                        mValor_Parcela = 0
                                    End If
                                ElseIf mValor_Ajuste < 0 Then
                                    If mValor_Ajuste * -1 >= Wrs_Consulta_Parcelas.AbsolutePosition Then
                                        mValor_Parcela = -0.01
                                    Else
                                        mValor_Parcela = 0
                                    End If
                                End If

                                Dim Y_Dt_Vencimento As String

                                ' The due date is the emission date plus the row's NR_DIAS, for
                                ' example emission plus 30 days for a 30-day row.
                                Y_Dt_Vencimento = CDate(DtEmissao).AddDays(Wrs_Consulta_Parcelas.Fields("Nr_Dias").Value)

                                ' The weekend method read earlier, the payment-form text box value
                                ' and this due date go to the shared weekend calculation before
                                ' the date is written.
                                Procedures.Calcula_Vencimento_Titulo_Fim_Semana(Me, Y_Parcela_Vencimento_FimDeSemana, txt_FrPagto.Text, Y_Dt_Vencimento)

                                Dim X_Moeda As String = "0"
                                Dim X_Cotacao As String = "0"

                                ' Currency and quote are read from the entry itself again for each
                                ' installment.
                                X_Moeda = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_MOEDA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")

                                X_Cotacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "VL_COTACAO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")

                                ' With a numeric currency code and a positive quote, the
                                ' foreign-currency amount is stored too, as the installment
                                ' divided by the quote. For example, 33.34 at a quote of 5 gives
                                ' 6.668.
                                If IsNumeric(X_Moeda) And X_Cotacao > 0 Then
                                    ' NR_PARCELA takes the day row's CD_ITEM, and DT_ATUALIZACAO
                                    ' is the server date plus the same day offset. Commas in
                                    ' amounts become dots so the SQL literal parses, style 102
                                    ' reads the yyyy/MM/dd text, and the barcode and
                                    ' digitable-line columns stay Null.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (    " &
                                                              "                CD_ENTRADA,                            " &
                                                              "               CD_USUARIO,                             " &
                                                              "              CD_USUARIOAT,                             " &
                                                              "               NR_PARCELA,                     " &
                                                              "             DT_ATUALIZACAO,                            " &
                                                              "              DT_VENCIMENTO,                         " &
                                                              "               VL_PARCELA,                                        " &
                                                              "             VL_PARCELA_MOEDA                                                                                       " &
                                                              "         , DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL) VALUES                                              (" & Cod_Entrada & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Wrs_Consulta_Parcelas.Fields("CD_ITEM").Value & ", CONVERT(DATETIME, '" &
                                                              Format(Funcoes.Busca_DataHora_Servidor(Enum_Tempo.Data).AddDays(Wrs_Consulta_Parcelas.Fields("Nr_Dias").Value), "yyyy/MM/dd HH:mm:ss") & "',102), CONVERT(DATETIME, '" & Format(CDate(Y_Dt_Vencimento), "yyyy/MM/dd") & "',102), " & Replace(mValor_Unitario + mValor_Parcela, ",", ".") & ", " & Replace((mValor_Unitario + mValor_Parcela) / X_Cotacao, ",", ".") & ", Null,            Null)")
                                Else
                                    ' Inserts the same row without VL_PARCELA_MOEDA, used when the
                                    ' entry lacks a numeric currency or a positive quote.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (    " &
                                                              "                CD_ENTRADA,                            " &
                                                              "               CD_USUARIO,                             " &
                                                              "              CD_USUARIOAT,                             " &
                                                              "               NR_PARCELA,                     " &
                                                              "             DT_ATUALIZACAO,                            " &
                                                              "              DT_VENCIMENTO,                         " &
                                                              "               VL_PARCELA                                   " &
                                                              "         , DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL) VALUES                                              (" & Cod_Entrada & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Wrs_Consulta_Parcelas.Fields("CD_ITEM").Value & ", CONVERT(DATETIME, '" &
                                                              Format(Funcoes.Busca_DataHora_Servidor(Enum_Tempo.Data).AddDays(Wrs_Consulta_Parcelas.Fields("Nr_Dias").Value), "yyyy/MM/dd HH:mm:ss") & "',102), CONVERT(DATETIME, '" & Format(CDate(Y_Dt_Vencimento), "yyyy/MM/dd") & "',102), " & Replace(mValor_Unitario + mValor_Parcela, ",", ".") & ", Null,            Null)")
                                End If

                                Wrs_Consulta_Parcelas.MoveNext()

                            End While
                        Else
                            ' Reached when the truncated unit value is not positive, such as a
                            ' total too small to give each installment a cent.
                            MsgBox("Documento sem Valor Financeiro.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        End If

                        mValor_Unitario = 0
                        mValor_Ajuste = 0
                        mValor_Parcela = 0
                    End If

                    Wrs_Consulta_Parcelas.Close()

                End With

                Wrs_Consulta_Parcelas = Nothing

            End If

            ' The status returns to ready whether or not any installment was inserted.
            frm_Principal.st_Status.Text = "Pronto."

            Return True

        Catch ex As Exception
            ' The method name is appended to the message so the error report shows where it came
            ' from, and the form's Name is passed as its origin.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Return False
        End Try

    End Function


End Class
