' Builds the financial installments for a nota fiscal or other-notes record and reads that
' record's status, using ADODB recordsets on the shared connection CnBanco and SQL text assembled
' by hand. Documento_Gera_Parcelas first reads the entity and payment-form settings. It then
' adjusts the total for retentions, a percentage surcharge, the financial discount and a
' card-administrator fee, and splits the result over the payment form's day list, inserting one
' installment row per entry. The shared flag X_Gerar_Outras chooses between the invoice path and
' the other-notes path, while Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF and Ds_Tabela_Parcela_Gerar_NF
' name the tables and key column. Numeric keys pass through Valor_Sql_Inteiro before reaching SQL
' text, and progress goes to frm_Principal's status bar with Application.DoEvents so the screen
' repaints during the work.
Imports System.Math
Imports System.Text
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Utilitarios

Imports Mivorio.Empresarial.Repositorio.Cadastros

Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Design
Partial Public Class frm_Pedidos_Faturamento_Agrupado

    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Amounts and codes arrive as strings and are converted with CDbl or CLng where used, so a
    ''' non-numeric total or key raises an error that the final Catch reports.
    ''' </summary>
    Private Sub Documento_Gera_Parcelas(Vl_Total_NF As String, Data_Emissao As String, Cod_Entidade As String, Cod_FrPagto As String, Cod_Moeda As String, Vl_Cotacao As String, Cod_Lancamento_NF As String, Cod_Carteira As String)

        Try

            ' Only an exact zero stops here. A negative total passes on, skips every "> 0"
            ' adjustment below and, if the payment form has day rows, ends at the "Documento sem
            ' Valor Financeiro" message with a zero installment value.
            If CDbl(Vl_Total_NF) = 0 Then
                MsgBox("Valor Total do Lançamento " & Cod_Lancamento_NF & " Igual a Zero!" & vbNewLine & "Não é Possível Gerar Parcelas Financeiras do Lançamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' These stay empty when a settings query finds no row, and the IsNumeric checks
            ' further down then turn them into "0"; the Boolean flags stay False in that case.
            Dim X_Gerar_Adicional_Parcelas As String = ""
            Dim Pc_Adicional_Parcelas As String = ""
            Dim Porc_Desconto_Financeiro As String = ""
            Dim X_Ipi_Primeira_Parcela As Boolean = False
            Dim X_Icms_Primeira_Parcela As Boolean = False
            Dim Vl_Ipi As String = ""
            Dim Vl_Icms_Subst As String = ""
            Dim Vl_Retencoes As String = ""
            Dim X_Desconta_Retencao_Parcelas As Boolean = False
            Dim X_Desconta_Retencao_Nas_Parcelas As Boolean = False

            Dim Rst_RecordSet As New ADODB.Recordset
            Dim Lista_Campos As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Entidade."
            Application.DoEvents()
            With Rst_RecordSet

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Lista_Campos = "SELECT X_DESCONTA_RETENCAO_TOTAL_NF, PR_DESCONTO_FINANCEIRO" &
                    " FROM DBO.TBL_ENTIDADES" &
                    " WHERE (CD_ENTIDADE = " & Valor_Sql_Inteiro(Cod_Entidade) & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_RecordSet, Lista_Campos)

                Lista_Campos = String.Empty

                ' Only the current row is read; with no matching entity both settings keep their
                ' defaults.
                If .RecordCount > 0 Then
                    X_Desconta_Retencao_Nas_Parcelas = CBool(.Fields("X_DESCONTA_RETENCAO_TOTAL_NF").Value)
                    Porc_Desconto_Financeiro = CStr(.Fields("PR_DESCONTO_FINANCEIRO").Value)
                End If
                .Close()
            End With
            Rst_RecordSet = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Forma de Pagamento."
            Application.DoEvents()
            Dim rst_RecordSet2 As New ADODB.Recordset
            With rst_RecordSet2

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim str As New StringBuilder

                str.AppendLine("SELECT VL_ADICIONAL_PARCELAS,")
                str.AppendLine("       PR_ADICIONAL_PARCELAS,")
                str.AppendLine("       X_ICMSST_PRIMEIRA_PARCELA,")
                str.AppendLine("       X_IPI_PRIMEIRA_PARCELA,")
                str.AppendLine("       X_DESCONTA_RETENCAO_PARCELAS")
                str.AppendLine("  FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO")
                str.AppendLine($"WHERE CD_FORMA_PAGAMENTO = {Valor_Sql_Inteiro(Cod_FrPagto)}")

                Lista_Campos = str.ToString

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_RecordSet2, Lista_Campos)

                Lista_Campos = String.Empty

                If .RecordCount > 0 Then
                    X_Gerar_Adicional_Parcelas = CStr(.Fields("VL_ADICIONAL_PARCELAS").Value)
                    Pc_Adicional_Parcelas = CStr(.Fields("PR_ADICIONAL_PARCELAS").Value)
                    X_Ipi_Primeira_Parcela = CBool(.Fields("X_IPI_PRIMEIRA_PARCELA").Value)
                    X_Icms_Primeira_Parcela = CBool(.Fields("X_ICMSST_PRIMEIRA_PARCELA").Value)
                    X_Desconta_Retencao_Parcelas = CBool(.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value)
                End If
                .Close()
            End With
            rst_RecordSet2 = Nothing

            ' For other-notes documents the tax query is skipped, so IPI, ICMS ST and retentions
            ' become 0 below and the first-installment tax additions never apply.
            If Not X_Gerar_Outras Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Impostos Lançamento - " & Cod_Lancamento_NF & "."
                Application.DoEvents()
                Dim rst_RecordSet3 As New ADODB.Recordset
                With rst_RecordSet3

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Table and key column names come from shared fields and are concatenated as
                    ' they stand; only the key value goes through Valor_Sql_Inteiro.
                    Lista_Campos = "SELECT VL_IPI, Vl_ICMS_SUBST, VL_IMPOSTO_RETIDO_SERVICOS AS VL_RETENCOES" &
                        " FROM DBO." & Ds_Tabela_Gerar_NF &
                        " WHERE (" & Ds_Campo_Gerar_NF & " = " & Valor_Sql_Inteiro(Cod_Lancamento_NF) & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_RecordSet3, Lista_Campos)

                    Lista_Campos = String.Empty

                    If .RecordCount > 0 Then
                        Vl_Ipi = CStr(.Fields("VL_IPI").Value)
                        Vl_Icms_Subst = CStr(.Fields("Vl_ICMS_SUBST").Value)
                        Vl_Retencoes = CStr(.Fields("VL_RETENCOES").Value)
                    End If
                    .Close()
                End With
                rst_RecordSet3 = Nothing

            End If


            ' Retentions are deducted only when the entity flag or the payment-form flag is set.
            ' Assigning 0 to the String gives "0".
            If (X_Desconta_Retencao_Nas_Parcelas = False) And (X_Desconta_Retencao_Parcelas = False) Then
                Vl_Retencoes = 0
            End If

            If Not IsNumeric(Vl_Retencoes) Then
                Vl_Retencoes = "0"
            End If


            If Not IsNumeric(Vl_Icms_Subst) Then
                Vl_Icms_Subst = "0"
            End If

            If Not IsNumeric(Vl_Ipi) Then
                Vl_Ipi = "0"
            End If

            ' Example: a total of 1000 with retentions of 150 becomes 850. A negative total is
            ' left unchanged.
            If CDbl(Vl_Total_NF) > 0 Then
                Vl_Total_NF = CDbl(Vl_Total_NF) - CDbl(Vl_Retencoes)
            End If

            If Not IsNumeric(X_Gerar_Adicional_Parcelas) Then
                X_Gerar_Adicional_Parcelas = "0"
            End If

            If Not IsNumeric(Pc_Adicional_Parcelas) Then
                Pc_Adicional_Parcelas = "0"
            End If

            If Not IsNumeric(Porc_Desconto_Financeiro) Then
                Porc_Desconto_Financeiro = "0"
            End If

            ' The surcharge applies to the total after retentions: 850 at 2% gives 850 + 17 = 867.
            If CDbl(Pc_Adicional_Parcelas) > 0 Then
                Vl_Total_NF = CDbl(Vl_Total_NF) + ((CDbl(Vl_Total_NF) * CDbl(Pc_Adicional_Parcelas)) / 100)
            End If

            ' The stored discount and the amount subtracted on the next step both use the same
            ' pre-discount total, so they match: 867 at 5% stores 43.35 and leaves 823.65. Replace
            ' swaps the comma because CStr follows the current culture while SQL needs a dot.
            If Not X_Gerar_Outras Then
                If X_Deduzir_Desconto_Financeiro Then
                    If CDbl(Porc_Desconto_Financeiro) > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Desconto Financeiro."
                        Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF &
                                                        " SET VL_DESCONTO_FINANCEIRO = " &
                                                        Replace(CStr((CDbl(Vl_Total_NF) * CDbl(Porc_Desconto_Financeiro)) / 100), ",", ".") &
                                                        " WHERE " & Ds_Campo_Gerar_NF & " = " & Valor_Sql_Inteiro(Cod_Lancamento_NF))

                        Vl_Total_NF = CDbl(Vl_Total_NF) - ((CDbl(Vl_Total_NF) * CDbl(Porc_Desconto_Financeiro)) / 100)

                    End If
                End If
            End If

            Dim rst_RecordSet4 As New ADODB.Recordset
            Dim Vl_Prc_Parcela As Double
            Dim Resto_Divisao As Double
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Intervalos da Forma de Pagamento."
            Application.DoEvents()
            With rst_RecordSet4

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Each row of the day list becomes one installment: CD_ITEM is written as
                ' NR_PARCELA and NR_DIAS drives the due date. With no rows nothing is inserted and
                ' no message is shown.
                Lista_Campos = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS" &
                    " WHERE (CD_FORMA_PAGAMENTO = " & Valor_Sql_Inteiro(Cod_FrPagto) & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_RecordSet4, Lista_Campos)

                Lista_Campos = String.Empty

                If .RecordCount > 0 Then
                    Dim Valor_Ajuste_Parcela As Double
                    Dim X_Gerar_Dif_Primeira As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {Valor_Sql_Inteiro(Cod_FrPagto)}", False, False)
                    Dim formapagamento = _repositorioFaturamento.ObterFormaPagamento(CInt(Cod_FrPagto))
                    If CDbl(Vl_Total_NF) > 0 Then
                        ' When the payment form generates TEF receivables, the card-administrator
                        ' percentage is taken off the total before splitting, e.g. 1000 at 3%
                        ' leaves 970.
                        Vl_Total_NF -= IIf(formapagamento.GerarContasReceberEntidadeTefNotaFiscal, Vl_Total_NF * Convert.ToDouble(formapagamento.PercentualAdministradoraCartao) / 100, 0)
                        ' The base per installment is the total divided by the number of day rows,
                        ' passed through Truncate with 2 and then cut further on the next line.
                        Vl_Prc_Parcela = CDbl(Truncate(CDbl(Vl_Total_NF) / .RecordCount, 2))
                        ' Keeps the CStr text up to two characters past the comma's position in
                        ' the Standard-formatted value, which depends on a comma decimal
                        ' separator.
                        Vl_Prc_Parcela = CDbl(Strings.Left(CStr(Vl_Prc_Parcela), InStr(1, Format(Vl_Prc_Parcela, "Standard"), ",") + 2))
                        ' The remainder is what the equal installments miss: 100 over 3 rows gives
                        ' 33.33 each and 100 − 99.99 = 0.01. It is computed before the fixed
                        ' add-on below, so the add-on never enters it; a fixed add-on of 5 then
                        ' makes each base 38.33.
                        Resto_Divisao = CDbl(Format(CDbl(Vl_Total_NF) - (CDbl(Vl_Prc_Parcela) * .RecordCount), "0.00"))
                        'SOMAR VALOR ADICIONAL FIXO EM CADA PARCELA
                        If CDbl(X_Gerar_Adicional_Parcelas) > 0 Then Vl_Prc_Parcela = Vl_Prc_Parcela + CDbl(X_Gerar_Adicional_Parcelas)
                    End If

                    ' Stays 0 when the total was not positive, since the base is only computed
                    ' inside the "> 0" branch above.
                    If CDbl(Vl_Prc_Parcela) > 0 Then
                        ' Due dates start from the emission date; the first-due-day validation
                        ' flag comes from the other-notes setting or the invoice setting depending
                        ' on X_Gerar_Outras.
                        Dim co As New CalculoDataVencimentoOpcoes() _
                        With {
                            .CodigoCliente = ToLong(Cod_Entidade, 0),
                            .CodigoFormaPagamento = ToLong(Cod_FrPagto, 0),
                            .DataBaseVencimento = Data_Emissao,
                            .ValidarPrimeiroDiaVencimentoFormaPagamento = IIf(X_Gerar_Outras, X_Validar_Melhor_Forma_Pagamento_Outras_NF, X_Validar_Melhor_Forma_Pagamento)
                        }

                        Dim calculoDataVencimento As New CalculoDataVencimento(co)
                        ' The repository insert runs between Transacao_Cancelar and
                        ' Transacao_Iniciar. Its result is written into CD_PAGAMENTO of every
                        ' installment, as NULL when it equals 0.
                        Transacao_Cancelar(Me)

                        Dim listaIdsTitulosFinanceiros As Object
                        If X_Gerar_Outras Then
                            listaIdsTitulosFinanceiros = _repositorioFaturamento.InserirPagamentoOutrasNotas(CInt(Cod_Lancamento_NF), Codigo_Usuario)
                        Else
                            listaIdsTitulosFinanceiros = _repositorioFaturamento.InserirPagamentoNotaFiscal(CInt(Cod_Lancamento_NF), Codigo_Usuario)
                        End If

                        Transacao_Iniciar(Me)
                        While Not .EOF()
                            Dim Data_Vencimento As String

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                            Application.DoEvents()

                            ' Each row's NR_DIAS goes to the same calculoDataVencimento instance,
                            ' and the returned string is embedded quoted in the INSERT.
                            Data_Vencimento = calculoDataVencimento.ObterProximaDataVencimento(CInt(.Fields("Nr_Dias").Value))

                            ' AbsolutePosition is the 1-based position of the current row, so the
                            ' first installment passes 1 along with the remainder and the
                            ' first-installment flag.
                            Valor_Ajuste_Parcela = CalcularValorAjusteParcela(Resto_Divisao, .AbsolutePosition, X_Gerar_Dif_Primeira)


                            ' Three INSERT shapes: other notes without a currency column; a
                            ' numeric currency with a positive rate, which also stores
                            ' VL_PARCELA_MOEDA as value divided by rate (500 at 5 gives 100); and
                            ' the plain invoice form. AndAlso means Vl_Cotacao is converted only
                            ' when Cod_Moeda is numeric.
                            If X_Gerar_Outras Then
                                CnBanco.Execute($"INSERT INTO {Ds_Tabela_Parcela_Gerar_NF} ({Ds_Campo_Gerar_NF},       CD_USUARIO,     CD_USUARIOAT,                 CD_CARTEIRA, NR_PARCELA,                                                                              DT_ATUALIZACAO,      DT_VENCIMENTO,                                   VL_PARCELA,                                   CD_PAGAMENTO)" &
                                                $"VALUES                                   ({Valor_Sql_Inteiro(Cod_Lancamento_NF)}, {Codigo_Usuario}, {Codigo_Usuario}, {Valor_Sql_Inteiro(Cod_Carteira)},{ .Fields("Cd_Item").Value}, CONVERT(DATETIME, '{Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss")}',102), '{Data_Vencimento}', {Replace(CStr(CDbl(Vl_Prc_Parcela) + Valor_Ajuste_Parcela), ",", ".")}, {IIf(listaIdsTitulosFinanceiros = 0, "NULL", listaIdsTitulosFinanceiros)})")
                            ElseIf IsNumeric(Cod_Moeda) AndAlso (CDbl(Vl_Cotacao) > 0) Then
                                CnBanco.Execute($"INSERT INTO {Ds_Tabela_Parcela_Gerar_NF} ({Ds_Campo_Gerar_NF},       CD_USUARIO,     CD_USUARIOAT,    CD_CARTEIRA,                 NR_PARCELA,                                                                               DT_ATUALIZACAO,      DT_VENCIMENTO,                                  VL_PARCELA,                                                 VL_PARCELA_MOEDA,     CD_PAGAMENTO) " &
                                                $"VALUES                                   ({Valor_Sql_Inteiro(Cod_Lancamento_NF)}, {Codigo_Usuario}, {Codigo_Usuario}, {Valor_Sql_Inteiro(Cod_Carteira)}, { .Fields("Cd_Item").Value}, CONVERT(DATETIME, '{Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss")}',102), '{Data_Vencimento}', {Replace(CStr(CDbl(Vl_Prc_Parcela) + Valor_Ajuste_Parcela), ",", ".")}, {Replace(CStr(((CDbl(Vl_Prc_Parcela) + Valor_Ajuste_Parcela) / CDbl(Vl_Cotacao))), ",", ".")}, {IIf(listaIdsTitulosFinanceiros = 0, "NULL", listaIdsTitulosFinanceiros)})")

                            Else

                                CnBanco.Execute($"INSERT INTO {Ds_Tabela_Parcela_Gerar_NF} ({Ds_Campo_Gerar_NF},       CD_USUARIO,     CD_USUARIOAT,    CD_CARTEIRA,                  NR_PARCELA,                                                                              DT_ATUALIZACAO,      DT_VENCIMENTO,                                  VL_PARCELA,      CD_PAGAMENTO) " &
                                                $"VALUES                                   ({Valor_Sql_Inteiro(Cod_Lancamento_NF)}, {Codigo_Usuario}, {Codigo_Usuario}, {Valor_Sql_Inteiro(Cod_Carteira)}, { .Fields("Cd_Item").Value}, CONVERT(DATETIME, '{Format(Busca_DataHora_Servidor(4), "yyyy/MM/dd HH:mm:ss")}',102), '{Data_Vencimento}', {Replace(CStr(CDbl(Vl_Prc_Parcela) + Valor_Ajuste_Parcela), ",", ".")}, {IIf(listaIdsTitulosFinanceiros = 0, "NULL", listaIdsTitulosFinanceiros)})")

                            End If

                            .MoveNext()

                        End While

                        ' The IPI and ICMS ST totals are added to installment number 1 only when
                        ' there is more than one installment; a single installment keeps its split
                        ' value.
                        If .RecordCount > 1 Then

                            If X_Ipi_Primeira_Parcela And CDbl(Vl_Ipi) > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Primeira Parcela [Somando IPI Total]."
                                Application.DoEvents()
                                CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Parcela_Gerar_NF &
                                                        " SET VL_PARCELA = VL_PARCELA + " & Replace(CStr(CDbl(Vl_Ipi)), ",", ".") &
                                                        " WHERE " & Ds_Campo_Gerar_NF & " = " & Valor_Sql_Inteiro(Cod_Lancamento_NF) &
                                                        " AND NR_PARCELA = 1")
                            End If

                            If X_Icms_Primeira_Parcela And CDbl(Vl_Icms_Subst) > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Primeira Parcela [Somando ICMS ST Total]."
                                Application.DoEvents()
                                CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Parcela_Gerar_NF &
                                                    " SET VL_PARCELA = VL_PARCELA + " & Replace(CStr(CDbl(Vl_Icms_Subst)), ",", ".") &
                                                    " WHERE " & Ds_Campo_Gerar_NF & " = " & Valor_Sql_Inteiro(Cod_Lancamento_NF) &
                                                    " AND NR_PARCELA = 1")
                            End If

                        End If

                    Else
                        ' Reached when the per-installment base is zero or less, e.g. a negative
                        ' total with no fixed add-on.
                        MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If

                    Vl_Prc_Parcela = 0
                    Resto_Divisao = 0
                    Valor_Ajuste_Parcela = 0
                End If
                .Close()
            End With
            rst_RecordSet4 = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Any failure is reported with the method name, and the method then returns normally.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the document's CD_STATUS as a Byte, or 0 when the code is not numeric or the read
    ''' fails, since the function result is never assigned in those paths.
    ''' </summary>
    Private Function Documento_Status(Cod_Lancamento_NF As String) As Byte

        Try
            If IsNumeric(Cod_Lancamento_NF) Then
                Dim Rst_RecordSet As New ADODB.Recordset
                Dim Sql_Campos As String = ""
                With Rst_RecordSet

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql_Campos = "SELECT CD_STATUS" &
                        " FROM DBO." & Ds_Tabela_Gerar_NF &
                        " WHERE (" & Ds_Campo_Gerar_NF & " = " & Valor_Sql_Inteiro(Cod_Lancamento_NF) & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_RecordSet, Sql_Campos)

                    Sql_Campos = String.Empty

                    ' Fechar_Recordset runs even when the read fails; with no matching row,
                    ' reading the field raises an error that the outer Catch reports. A status
                    ' above 255 also fails in CByte.
                    Try
                        Documento_Status = CByte(.Fields("CD_STATUS").Value)
                    Finally
                        Fechar_Recordset(Rst_RecordSet)
                    End Try
                End With
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Turns a key into SQL integer text: "NULL" in any case and with surrounding spaces passes
    ''' through as NULL, and anything else must convert to Long.
    ''' </summary>
    Private Shared Function Valor_Sql_Inteiro(Valor As String) As String
        If String.Equals(Trim(Valor), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return "NULL"
        End If
        ' CLng rounds fractional values and throws on empty or non-numeric text, so only a plain
        ' integer reaches the SQL; InvariantCulture keeps the output free of culture-specific
        ' separators.
        Return CLng(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function


End Class
