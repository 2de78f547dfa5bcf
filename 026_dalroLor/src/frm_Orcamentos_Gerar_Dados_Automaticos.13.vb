' Splits a document's total into financial installments and writes them to a database table whose
' name, key column and installment table come from form state set elsewhere. The single procedure
' reads settings from the entity and the payment method and, unless X_Gerar_Outras is set, the
' document's IPI, ICMS ST and withheld amounts. It then adjusts the total and divides it across
' the payment method's interval rows, one INSERT per row. Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF,
' Ds_Tabela_Parcela_Gerar_NF, CnBanco and the X_ flags must be set before the call. Progress goes
' to the main form's status bar, and any exception is passed to Trata_Erros.
Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form
#Region "Procedimentos - Grava"
    ''' <summary>
    ''' Every argument arrives as text and is converted where it is used. Cod_Entidade, Cod_FrPagto,
    ''' Cod_Lancamento_NF and Cod_Carteira go through CLng, so a non-numeric code raises an
    ''' exception that ends in the Catch block. That can happen after some rows have already been
    ''' written. Vl_Cotacao is converted only when Cod_Moeda is numeric, and Data_Emissao is parsed
    ''' with CDate in the current culture.
    ''' </summary>
    Private Sub Documento_Gera_Parcelas(ByVal Vl_Total_NF As String, ByVal Data_Emissao As String,
                                        ByVal Cod_Entidade As String, ByVal Cod_FrPagto As String,
                                        ByVal Cod_Moeda As String, ByVal Vl_Cotacao As String,
                                        ByVal Cod_Lancamento_NF As String, ByVal Cod_Carteira As String)
        Try
            ' A non-numeric total raises here, before anything is read or written, and is reported
            ' through the Catch block.
            Dim Total_NF As Double = CDbl(Vl_Total_NF)

            ' Only an exact zero is rejected. A negative total passes this check but later leaves
            ' VIr_Parcela at zero, which ends in the "Documento sem Valor Financeiro" message
            ' without inserting anything.
            If Total_NF = 0.0# Then
                MsgBox("Valor Total do Lançamento " & Cod_Lancamento_NF & " Igual a Zero!" & vbNewLine & "Não é Possível Gerar Parcelas Financeiras do Lançamento.",
                                MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Leaving the Try here skips every query and write, and the status bar text is
                ' left as it was.
                Exit Try
            End If
            Dim VIr_Parcela, Pr_Parcela, Vl_Arredondar As Double
            Dim Valor_Adicional As String = String.Empty
            Dim Valor_Adicional_Parcelas As String = String.Empty
            Dim Desconta_Primeira_Parcela_IPI As Boolean = False
            Dim Desconta_Primeira_Parcela_ST As Boolean = False
            Dim Desconto_Financeiro As String = String.Empty
            Dim Valor_ICMS_ST As String = String.Empty
            Dim Valor_IPI As String = String.Empty
            Dim Valor_Retencoes As String = String.Empty
            Dim Desconta_Retencoes As Boolean = False
            Dim Desconta_Retencoes_Parcela As Boolean = False
            Dim RsParcela As New ADODB.Recordset
            Dim Comando_SQL As String = String.Empty

            ' DoEvents after each status change lets the label repaint while the work that follows
            ' blocks the UI thread.
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Entidade."
            Application.DoEvents()
            'PESQUISA CONFIGURAÇÕES ENTIDADE
            With RsParcela
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount an exact row count. The count is used
                ' below as the number of installments and in the rounding arithmetic.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando_SQL = "SELECT " &
                                "X_DESCONTA_RETENCAO_TOTAL_NF, PR_DESCONTO_FINANCEIRO " &
                                "FROM " &
                                "DBO.TBL_ENTIDADES " &
                                "WHERE " &
                                "(CD_ENTIDADE = " & CLng(Cod_Entidade) & ")"

                ' Abrir_RecordSet receives the method and form names along with the SQL. The same
                ' pattern is repeated for every query in this procedure.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsParcela, Comando_SQL)

                Comando_SQL = String.Empty
                ' When the entity has no row, Desconta_Retencoes stays False and
                ' Desconto_Financeiro stays unset. The unset value is turned into "0" further
                ' down.
                If .RecordCount > 0 Then
                    Desconta_Retencoes = CBool(.Fields("X_DESCONTA_RETENCAO_TOTAL_NF").Value)
                    Desconto_Financeiro = CStr(.Fields("PR_DESCONTO_FINANCEIRO").Value)
                End If

                .Close()
            End With
            ' Each recordset is closed and released before the next one is created, so only one is
            ' open at a time.
            RsParcela = Nothing

            'PESQUISA CONFIGURAÇÕES FORMA DE PAGAMENTO
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Forma de Pagamento."
            Application.DoEvents()
            Dim Rs_Pagto As New ADODB.Recordset
            With Rs_Pagto
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando_SQL = "SELECT " &
                                "VL_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS, X_ICMSST_PRIMEIRA_PARCELA, X_IPI_PRIMEIRA_PARCELA, " &
                                "X_DESCONTA_RETENCAO_PARCELAS " &
                                "FROM " &
                                "DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                                "WHERE " &
                                "(CD_FORMA_PAGAMENTO = " & CLng(Cod_FrPagto) & ")"

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Pagto, Comando_SQL)

                Comando_SQL = String.Empty
                ' When the payment method has no row, every flag stays False and both additional
                ' values become "0" later. The interval query below then finds no rows, and
                ' nothing is written.
                If .RecordCount > 0 Then
                    Valor_Adicional = CStr(.Fields("VL_ADICIONAL_PARCELAS").Value)
                    Valor_Adicional_Parcelas = CStr(.Fields("PR_ADICIONAL_PARCELAS").Value)
                    Desconta_Primeira_Parcela_IPI = CBool(.Fields("X_IPI_PRIMEIRA_PARCELA").Value)
                    Desconta_Primeira_Parcela_ST = CBool(.Fields("X_ICMSST_PRIMEIRA_PARCELA").Value)
                    Desconta_Retencoes_Parcela = CBool(.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value)
                End If

                .Close()
            End With
            Rs_Pagto = Nothing

            ' IPI, ICMS ST and withheld values are read only for the main document table. With
            ' X_Gerar_Outras set, they stay unset and are treated as zero.
            If Not X_Gerar_Outras Then
                'PESQUISA VALOR IPI, ST E RETENÇÕES LANÇ
                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Impostos Lançamento - " & Cod_Lancamento_NF & "."
                Application.DoEvents()
                Dim RsImposto As New ADODB.Recordset
                With RsImposto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Comando_SQL = "SELECT " &
                                    "VL_IPI, Vl_ICMS_SUBST, VL_IMPOSTO_RETIDO_SERVICOS AS VL_RETENCOES " &
                                    "FROM " &
                                    "DBO." & Ds_Tabela_Gerar_NF & " " &
                                    "WHERE " &
                                    "(" & Ds_Campo_Gerar_NF & " = " & CLng(Cod_Lancamento_NF) & ")"

                    ' The table and key column come from Ds_Tabela_Gerar_NF and Ds_Campo_Gerar_NF.
                    ' VL_IMPOSTO_RETIDO_SERVICOS is read through the alias VL_RETENCOES.
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsImposto, Comando_SQL)

                    Comando_SQL = String.Empty
                    If .RecordCount > 0 Then
                        Valor_IPI = CStr(.Fields("VL_IPI").Value)
                        Valor_ICMS_ST = CStr(.Fields("Vl_ICMS_SUBST").Value)
                        Valor_Retencoes = CStr(.Fields("VL_RETENCOES").Value)
                    End If

                    .Close()
                End With
                RsImposto = Nothing
            End If

            ' Withheld amounts count only when the entity flag or the payment method flag asks for
            ' it. With both flags off, whatever was read is replaced by zero.
            If Not Desconta_Retencoes And Not Desconta_Retencoes_Parcela Then
                Valor_Retencoes = CStr(0)
            End If

            ' Values a query did not fill, or that are not numeric, become "0". That lets the CDbl
            ' calls below run without raising.
            If Not IsNumeric(Valor_Retencoes) Then Valor_Retencoes = "0"
            If Not IsNumeric(Valor_ICMS_ST) Then Valor_ICMS_ST = "0"
            If Not IsNumeric(Valor_IPI) Then Valor_IPI = "0"

            ' Retentions are subtracted only from a positive total. For example, 1000.00 with
            ' 50.00 withheld leaves 950.00.
            If Total_NF > 0.0# Then Total_NF = Total_NF - CDbl(Valor_Retencoes)
            If Not IsNumeric(Valor_Adicional) Then Valor_Adicional = "0"
            If Not IsNumeric(Valor_Adicional_Parcelas) Then Valor_Adicional_Parcelas = "0"
            If Not IsNumeric(Desconto_Financeiro) Then Desconto_Financeiro = "0"

            'SOMAR VALORES ADICIONAIS DA PARCELA (ACRÉSCIMOS, JUROS)
            If CDbl(Valor_Adicional_Parcelas) > 0.0# Then Total_NF = Total_NF + (Total_NF * CDbl(Valor_Adicional_Parcelas) / 100)

            'ATUALIZAR DESCONTO FINANCEIRO
            If Not X_Gerar_Outras Then
                ' The discount is applied after the retentions and after the percentage surcharge
                ' from the payment method. For example, 1000.00 with 2% added becomes 1020.00, and
                ' a 5% discount then stores 51.00 and leaves 969.00 to split.
                If X_Deduzir_Desconto_Financeiro Then
                    If CDbl(Desconto_Financeiro) > 0.0# Then
                        dalroLor.frm_Principal.st_Status.Text = "Aguarde... Atualizando Desconto Financeiro."
                        Application.DoEvents()
                        ' The discount amount is written to the document row before the total is
                        ' reduced, so the stored value is a percentage of the pre-discount total.
                        ' Replace turns a decimal comma into a point so the SQL literal parses the
                        ' same under any culture.
                        CnBanco.Execute("UPDATE " &
                                        "DBO." & Ds_Tabela_Gerar_NF & " " &
                                        "SET VL_DESCONTO_FINANCEIRO = " & Replace(CStr(Total_NF * CDbl(Desconto_Financeiro) / 100), ",", ".") & " " &
                                        "WHERE " &
                                        "" & Ds_Campo_Gerar_NF & " = " & CLng(Cod_Lancamento_NF))

                        ' From here on, Total_NF is the amount that the installments must add up
                        ' to, before any fixed per-installment amount.
                        Total_NF = Total_NF - ((Total_NF * CDbl(Desconto_Financeiro)) / 100)
                    End If
                End If
            End If

            'PEGAR FORMA DE PAGAMENTO DEFINIDA (INTERVALOS [Nº DIAS])
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Intervalos da Forma de Pagamento."
            Application.DoEvents()
            Dim RsFrPagto As New ADODB.Recordset
            With RsFrPagto
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando_SQL = "SELECT " &
                                "CD_ITEM, NR_DIAS " &
                                "FROM " &
                                "DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " &
                                "WHERE " &
                                "(CD_FORMA_PAGAMENTO = " & CLng(Cod_FrPagto) & ")"

                ' Each interval row becomes one installment. CD_ITEM becomes NR_PARCELA and
                ' NR_DIAS is the offset from the issue date. The query has no ORDER BY, so the
                ' installments follow the order in which the rows come back.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsFrPagto, Comando_SQL)

                Comando_SQL = String.Empty
                If .RecordCount > 0 Then
                    If Total_NF > 0.0# Then
                        ' The base installment is the total divided by the number of intervals and
                        ' formatted to two decimals. For example, 100.00 over 3 gives 33.33.
                        VIr_Parcela = CDbl(Format((Total_NF / .RecordCount), "0.00"))
                        ' The text of the value is cut to two characters past the comma found in
                        ' its "Standard" format. This keeps at most two decimals when the culture
                        ' uses a comma as the decimal separator.
                        VIr_Parcela = CDbl(Strings.Left(CStr(VIr_Parcela), InStr(1, Format(VIr_Parcela, "Standard"), ",") + 2))
                        ' Pr_Parcela is the gap between the total and the rounded installments,
                        ' turned into whole cents. For 100.00 over 3, that is 100.00 - 99.99 =
                        ' 0.01, which gives 1. For 200.00 over 3, the installments are 66.67 each,
                        ' so it is 200.00 - 200.01, giving -1. The fixed Valor_Adicional is added
                        ' to each installment only after this, so it never affects the cent
                        ' distribution.
                        Pr_Parcela = CDbl(Format(Total_NF - (VIr_Parcela * .RecordCount), "0.00"))
                        Pr_Parcela = Int(Pr_Parcela * 100)
                        'SOMAR VALOR ADICIONAL FIXO EM CADA PARCELA
                        If CDbl(Valor_Adicional) > 0.0# Then VIr_Parcela = VIr_Parcela + CDbl(Valor_Adicional)
                    End If

                    'GRAVA PARCELAS
                    If VIr_Parcela > 0.0# Then

                        ' The best day is formatted with two digits, so the text comparison with
                        ' the days in the month further down agrees with the numeric one.
                        Dim Melhor_Dia As String = Format(CDbl(Calcula_Melhor_Dia(CLng(Cod_Entidade))), "00")

                        ' The flag that allows Calcula_Melhor_Dia_Forma_Pagamento to run depends
                        ' on whether this is the main document or one of the other documents. The
                        ' loop uses whatever value Melhor_Dia holds after that call.
                        If Not X_Gerar_Outras Then
                            If X_Validar_Melhor_Forma_Pagamento Then
                                Calcula_Melhor_Dia_Forma_Pagamento(CLng(Cod_FrPagto), Melhor_Dia)
                            End If
                        Else
                            If X_Validar_Melhor_Forma_Pagamento_Outras_NF Then
                                Calcula_Melhor_Dia_Forma_Pagamento(CLng(Cod_FrPagto), Melhor_Dia)
                            End If
                        End If

                        ' The rounding, due date and INSERT are repeated for every interval row.
                        Do While Not .EOF
                            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                            Application.DoEvents()

                            'DISTRIBUIR OS CENTAVOS RESTANTES (Pr_Parcela) ENTRE AS PRIMEIRAS PARCELAS,
                            'UM CENTAVO POR PARCELA, PARA QUE A SOMA DAS PARCELAS FECHE COM O TOTAL
                            If Pr_Parcela > 0 Then
                                ' AbsolutePosition is 1-based, so the first Pr_Parcela rows each
                                ' get one extra cent. With Pr_Parcela = 1 over 3 rows, the
                                ' installments are 33.34, 33.33 and 33.33, which add up to 100.00.
                                If Pr_Parcela >= CInt(.AbsolutePosition) Then
                                    Vl_Arredondar = 0.01
                                Else
                                    Vl_Arredondar = 0.0#
                                End If
                            ElseIf Pr_Parcela < 0 Then
                                ' A negative gap takes one cent from each of the first rows
                                ' instead. For 200.00 over 3, the installments are 66.66, 66.67
                                ' and 66.67. When Pr_Parcela is zero, Vl_Arredondar keeps its
                                ' initial zero.
                                If Pr_Parcela * -1 >= CInt(.AbsolutePosition) Then
                                    Vl_Arredondar = -0.01
                                Else
                                    Vl_Arredondar = 0.0#
                                End If
                            End If

                            ' A numeric best day above zero replaces the day of the month of each
                            ' due date. Otherwise, the due date is simply the issue date plus
                            ' NR_DIAS.
                            If IsNumeric(Melhor_Dia) Then
                                If CDbl(Melhor_Dia) > 0.0# Then
                                    ' The issue date plus NR_DIAS decides only the month and the
                                    ' year of the due date. The day comes from Melhor_Dia.
                                    Dim vl_Intervalo_Dias As String = CStr(CDate(Data_Emissao).AddDays(CDbl(.Fields("Nr_Dias").Value)))
                                    Dim vl_Dia_Venc As String = Melhor_Dia
                                    Dim vl_Mes_Venc As String = CStr(DatePart(DateInterval.Month, CDate(vl_Intervalo_Dias)))
                                    Dim vl_Ano_Venc As String = CStr(DatePart(DateInterval.Year, CDate(vl_Intervalo_Dias)))
                                    Dim vl_Dias_Mes As String = CStr(DateTime.DaysInMonth(CInt(vl_Ano_Venc), CInt(vl_Mes_Venc)))
                                    ' A best day past the end of the target month is clamped to
                                    ' the month's last day. For example, day 31 in a 30-day month
                                    ' becomes 30.
                                    If vl_Dia_Venc > vl_Dias_Mes Then vl_Dia_Venc = vl_Dias_Mes
                                    ' The date is rebuilt day first as text and parsed again by
                                    ' CDate in the INSERT below, so it follows the current
                                    ' culture's date order.
                                    vl_Intervalo_Dias = vl_Dia_Venc & "/" & vl_Mes_Venc & "/" & vl_Ano_Venc

                                    If Not X_Gerar_Outras Then
                                        ' The amount in the document's currency is the installment
                                        ' divided by the rate: 500.00 at 5.0 gives 100.00. The rate
                                        ' is converted only when Cod_Moeda is numeric. NR_PARCELA
                                        ' takes the CD_ITEM of the interval.
                                        If IsNumeric(Cod_Moeda) AndAlso CDbl(Vl_Cotacao) > 0.0# Then
                                            ' Each installment row records the document key, the
                                            ' user in both user columns, the wallet, the
                                            ' interval's CD_ITEM, the server time from
                                            ' Busca_DataHora_Servidor(4) and the due date. Both
                                            ' dates are written as yyyy/MM/dd text converted with
                                            ' SQL Server style 102. The amount written is the base
                                            ' installment plus this row's cent adjustment.
                                            CnBanco.Execute("INSERT INTO " & Ds_Tabela_Parcela_Gerar_NF & " (" & Ds_Campo_Gerar_NF & ", " &
                                                            "    CD_USUARIO, " &
                                                            "            CD_USUARIOAT, " &
                                                            "          CD_CARTEIRA, " &
                                                            "          NR_PARCELA, " &
                                                            "                 DT_ATUALIZACAO, " &
                                                            "                                                                                   DT_VENCIMENTO, " &
                                                            "                                                               VL_PARCELA, " &
                                                            "                                       VL_PARCELA_MOEDA) " &
                                                            "VALUES " &
                                                            "                                        (" & CLng(Cod_Lancamento_NF) & ", " & Variaveis.Codigo_Usuario & ", " &
                                                            "                                        " & Variaveis.Codigo_Usuario & ", " & CLng(Cod_Carteira) & ", " & .Fields("Cd_Item").Value &
                                                            ", CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "',102), " &
                                                            "CONVERT(DATETIME, '" & Format(CDate(vl_Intervalo_Dias), "yyyy/MM/dd") & "',102), " & Replace(CStr(VIr_Parcela + Vl_Arredondar), ",", ".") & ", " &
                                                            Replace(CStr((VIr_Parcela + Vl_Arredondar) / CDbl(Vl_Cotacao)), ",", ".") & ")")
                                        Else
                                            ' Without a numeric currency code or a positive rate,
                                            ' the same row is written without VL_PARCELA_MOEDA.
                                            CnBanco.Execute("INSERT INTO " & Ds_Tabela_Parcela_Gerar_NF & " (" & Ds_Campo_Gerar_NF & ", " &
                                                            "    CD_USUARIO, " &
                                                            "            CD_USUARIOAT, " &
                                                            "          CD_CARTEIRA, " &
                                                            "          NR_PARCELA, " &
                                                            "                 DT_ATUALIZACAO, " &
                                                            "                                                                                   DT_VENCIMENTO, " &
                                                            "                                                               VL_PARCELA) " &
                                                            "VALUES " &
                                                            "                                        (" & CLng(Cod_Lancamento_NF) & ", " & Variaveis.Codigo_Usuario & ", " &
                                                            "                                        " & Variaveis.Codigo_Usuario & ", " & CLng(Cod_Carteira) & ", " & .Fields("Cd_Item").Value &
                                                            ", CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "',102), " &
                                                            "CONVERT(DATETIME, '" & Format(CDate(vl_Intervalo_Dias), "yyyy/MM/dd") & "',102), " & Replace(CStr(VIr_Parcela + Vl_Arredondar), ",", ".") & ")")
                                        End If
                                    Else
                                        ' Rows for the other documents leave out both CD_CARTEIRA
                                        ' and VL_PARCELA_MOEDA. Everything else, including the
                                        ' date and rounding rules, matches the main-document rows.
                                        CnBanco.Execute("INSERT INTO " & Ds_Tabela_Parcela_Gerar_NF & " (" & Ds_Campo_Gerar_NF & ", " &
                                                        "    CD_USUARIO, " &
                                                        "            CD_USUARIOAT, " &
                                                        "           NR_PARCELA, " &
                                                        "                 DT_ATUALIZACAO, " &
                                                        "                                                                                   DT_VENCIMENTO, " &
                                                        "                                                               VL_PARCELA) " &
                                                        "VALUES " &
                                                        "                                        (" & CLng(Cod_Lancamento_NF) & ", " & Variaveis.Codigo_Usuario & ", " &
                                                        "                                        " & Variaveis.Codigo_Usuario & ", " & .Fields("Cd_Item").Value &
                                                        ", CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "',102), " &
                                                        "CONVERT(DATETIME, '" & Format(CDate(vl_Intervalo_Dias), "yyyy/MM/dd") & "',102), " & Replace(CStr(VIr_Parcela + Vl_Arredondar), ",", ".") & ")")
                                    End If
                                Else
                                    ' The same three INSERT variants as above, with the due date
                                    ' taken directly from the issue date plus NR_DIAS.
                                    If Not X_Gerar_Outras Then
                                        If IsNumeric(Cod_Moeda) AndAlso CDbl(Vl_Cotacao) > 0.0# Then
                                            CnBanco.Execute("INSERT INTO " & Ds_Tabela_Parcela_Gerar_NF & " (" & Ds_Campo_Gerar_NF & ", " &
                                                            "    CD_USUARIO, " &
                                                            "            CD_USUARIOAT, " &
                                                            "          CD_CARTEIRA, " &
                                                            "          NR_PARCELA, " &
                                                            "                 DT_ATUALIZACAO, " &
                                                            "                                                                                                          DT_VENCIMENTO, " &
                                                            "                                                                                 VL_PARCELA, " &
                                                            "                                       VL_PARCELA_MOEDA) " &
                                                            "VALUES " &
                                                            "                                        (" & CLng(Cod_Lancamento_NF) & ", " & Variaveis.Codigo_Usuario & ", " &
                                                            "                                        " & Variaveis.Codigo_Usuario & ", " & CLng(Cod_Carteira) & ", " & .Fields("Cd_Item").Value &
                                                            ", CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "',102), " &
                                                            "CONVERT(DATETIME, '" & Format(CDate(Data_Emissao).AddDays(CDbl(.Fields("Nr_Dias").Value)), "yyyy/MM/dd") & "',102), " & Replace(CStr(VIr_Parcela + Vl_Arredondar), ",", ".") & ", " &
                                                            Replace(CStr((VIr_Parcela + Vl_Arredondar) / CDbl(Vl_Cotacao)), ",", ".") & ")")
                                        Else
                                            CnBanco.Execute("INSERT INTO " & Ds_Tabela_Parcela_Gerar_NF & " (" & Ds_Campo_Gerar_NF & ", " &
                                                            "    CD_USUARIO, " &
                                                            "            CD_USUARIOAT, " &
                                                            "          CD_CARTEIRA, " &
                                                            "          NR_PARCELA, " &
                                                            "                 DT_ATUALIZACAO, " &
                                                            "                                                                                                          DT_VENCIMENTO, " &
                                                            "                                                                                 VL_PARCELA) " &
                                                            "VALUES " &
                                                            "                                        (" & CLng(Cod_Lancamento_NF) & ", " & Variaveis.Codigo_Usuario & ", " &
                                                            "                                        " & Variaveis.Codigo_Usuario & ", " & CLng(Cod_Carteira) & ", " & .Fields("Cd_Item").Value &
                                                            ", CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "',102), " &
                                                            "CONVERT(DATETIME, '" & Format(CDate(Data_Emissao).AddDays(CDbl(.Fields("Nr_Dias").Value)), "yyyy/MM/dd") & "',102), " & Replace(CStr(VIr_Parcela + Vl_Arredondar), ",", ".") & ")")
                                        End If
                                    Else
                                        CnBanco.Execute("INSERT INTO " & Ds_Tabela_Parcela_Gerar_NF & " (" & Ds_Campo_Gerar_NF & ", " &
                                                        "    CD_USUARIO, " &
                                                        "            CD_USUARIOAT, " &
                                                        "           NR_PARCELA, " &
                                                        "                 DT_ATUALIZACAO, " &
                                                        "                                                                                                          DT_VENCIMENTO, " &
                                                        "                                                                                 VL_PARCELA) " &
                                                        "VALUES " &
                                                        "                                        (" & CLng(Cod_Lancamento_NF) & ", " & Variaveis.Codigo_Usuario & ", " &
                                                        "                                        " & Variaveis.Codigo_Usuario & ", " & .Fields("Cd_Item").Value &
                                                        ", CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss") & "',102), " &
                                                        "CONVERT(DATETIME, '" & Format(CDate(Data_Emissao).AddDays(CDbl(.Fields("Nr_Dias").Value)), "yyyy/MM/dd") & "',102), " & Replace(CStr(VIr_Parcela + Vl_Arredondar), ",", ".") & ")")
                                    End If
                                End If
                            End If

                            ' Moving to the next row advances AbsolutePosition, which the cent
                            ' distribution above depends on.
                            .MoveNext()
                        Loop

                        ' IPI and ICMS ST are added only when there is more than one interval, and
                        ' only if the payment method asks for them. They are added on top of the
                        ' split, and the total they were split from does not include them. With
                        ' X_Gerar_Outras set, both stay zero, so this block changes nothing.
                        If .RecordCount > 1 Then
                            'ANALISAR SE É PARA SOMAR IPI E ST NA PRIMEIRA PARCELA
                            If Desconta_Primeira_Parcela_IPI And CDbl(Valor_IPI) > 0.0# Then
                                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Atualizando Primeira Parcela [Somando IPI Total]."
                                Application.DoEvents()
                                ' The full IPI goes onto the row with NR_PARCELA = 1, which is the
                                ' interval whose CD_ITEM is 1. If no interval has that item, the
                                ' UPDATE matches no row.
                                CnBanco.Execute("UPDATE " &
                                                "DBO." & Ds_Tabela_Parcela_Gerar_NF & " " &
                                                "SET VL_PARCELA = VL_PARCELA + " & Replace(CStr(CDbl(Valor_IPI)), ",", ".") & " " &
                                                "WHERE " &
                                                Ds_Campo_Gerar_NF & " = " & CLng(Cod_Lancamento_NF) & " AND NR_PARCELA = 1")
                            End If

                            If Desconta_Primeira_Parcela_ST And CDbl(Valor_ICMS_ST) > 0.0# Then
                                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Atualizando Primeira Parcela [Somando ICMS ST Total]."
                                Application.DoEvents()
                                ' ICMS ST is added to the same first-installment row in a separate
                                ' statement, so that row can receive both amounts.
                                CnBanco.Execute("UPDATE " &
                                                "DBO." & Ds_Tabela_Parcela_Gerar_NF & " " &
                                                "SET VL_PARCELA = VL_PARCELA + " & Replace(CStr(CDbl(Valor_ICMS_ST)), ",", ".") & " " &
                                                "WHERE " &
                                                Ds_Campo_Gerar_NF & " = " & CLng(Cod_Lancamento_NF) & " AND NR_PARCELA = 1")
                            End If
                        End If
                    Else
                        ' This is reached when the total was not positive or the intervals gave a
                        ' zero installment. No rows are written in that case.
                        MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                    VIr_Parcela = 0.0#
                    Pr_Parcela = 0.0#
                    Vl_Arredondar = 0.0#
                End If
                ' The recordset is closed whether or not any rows were found. When the payment
                ' method has no intervals, the procedure ends here silently.
                .Close()
            End With
            RsFrPagto = Nothing
            ' The status returns to "Pronto." only on this path. An exception leaves the last
            ' progress message showing.
            dalroLor.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The exception message is sent together with the current method name and the form
            ' name, so Trata_Erros can report where the failure came from.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
#End Region
End Class
