' Generates an accounts-receivable title, a header plus its instalments, for one invoice, using
' ADO commands on the shared ConexaoBd.CnBanco connection. It first looks for a title already
' linked to the invoice and stops if one exists. Otherwise it inserts the header with an INSERT
' ... SELECT from a view, queries again to learn the header's generated CD_LANCAMENTO, and copies
' each row of TBL_NOTAS_FATURAMENTO_PARCELAS under that code. The form-level flags X_Gerar_Outras
' and X_Deduzir_Desconto_Financeiro choose the source view, the invoice column and the total
' formula. The steps must run in this order, because the instalments need the header's code.
Imports ADODB

Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    'Parametros Gerar Contas a Receber
    Private Function Gera_Contas_AReceber(ByVal X_Movimenta_Limite_Credito As Boolean,
                                          ByVal Cod_Moeda As String,
                                          ByVal Vl_Cotacao As String,
                                          ByVal Cod_Lancamento_NF As String,
                                          ByVal Nr_Documento As String) As Boolean
        ' Returns True when a title already exists or was created, and False after reporting an
        ' error. Header and instalments are written inside the transaction Documento_Fatura opened,
        ' which it cancels when this returns False, so a failed instalment insert also undoes the
        ' header.
        Try

            Dim Rst_Titulo_AReceber As ADODB.Recordset
            Dim Rst_Titulo_AReceber_Parcelas As ADODB.Recordset
            Dim Rst_Sel_Parcelas_NFS As ADODB.Recordset
            Dim Cod_Titulo_AReceber As Int64 = 0
            Dim _SQL As String

            ' Int64.Parse throws on empty or non-numeric text, which sends control to the Catch so
            ' the method returns False. It also normalises the value (" 0042" becomes "42"), so
            ' only digits reach the SQL strings below.
            Cod_Lancamento_NF = CStr(Int64.Parse(Cod_Lancamento_NF))

            frm_Principal.st_Status.Text = "Aguarde... Buscando Titulos a Receber."
            ' DoEvents lets the status bar repaint while this long, UI-thread run is still
            ' working.
            Application.DoEvents()

            '------------------------------------------------------------------------------------------
            'Pesquisando se já existe Titulo Gerado para a Nota
            '------------------------------------------------------------------------------------------

            Rst_Titulo_AReceber = New ADODB.Recordset

            _SQL = ""

            With Rst_Titulo_AReceber
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' X_Gerar_Outras picks the invoice link column, CD_NOTA_FATURAMENTO or
                ' CD_NOTA_EMITIDA. The same test is repeated for the insert and the re-query, and
                ' all of them must agree or the generated header will not be found again.
                If X_Gerar_Outras = False Then
                    _SQL = "SELECT CD_LANCAMENTO " &
                   "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                   "WHERE CD_NOTA_FATURAMENTO  = " & Cod_Lancamento_NF
                Else
                    _SQL = "SELECT CD_LANCAMENTO " &
                   "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                   "WHERE CD_NOTA_EMITIDA  = " & Cod_Lancamento_NF
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Titulo_AReceber, _SQL)

                _SQL = String.Empty

                ' With the client-side cursor set above, RecordCount is an exact count. Any
                ' existing title makes a repeated call a no-op that still reports success, and the
                ' instalments are not touched.
                If .RecordCount > 0 Then

                    .Close()

                    Rst_Titulo_AReceber = Nothing

                    Return True
                End If

                ' Vl_Total_Titulo is a SQL expression fragment, not a number. With VL_TOTAL 1000
                ' and PR_DESCONTO_FINANCEIRO 2, the deducting form evaluates to 1000 - 20 = 980.
                Dim Vl_Total_Titulo As String = " VL_TOTAL "

                If X_Deduzir_Desconto_Financeiro Then
                    Vl_Total_Titulo &= " - ((VL_TOTAL * (PR_DESCONTO_FINANCEIRO / 100))) "
                End If

                ' This is always true here, because the earlier check returned when rows were
                ' found.
                If .RecordCount = 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Receber."
                    Application.DoEvents()

                    If X_Gerar_Outras = False Then
                        ' CDbl(Vl_Cotacao) runs only when Cod_Moeda is numeric.
                        If IsNumeric(Cod_Moeda) AndAlso CDbl(Vl_Cotacao) > 0 Then
                            ' In this foreign-currency form, with a total of 980,
                            ' VL_ADMINISTRADORA_TEF 30 and a rate of 5, VL_TITULO is 950 and
                            ' VL_TITULO_MOEDA is 950 / 5 = 190. Replace turns a comma decimal
                            ' separator into the dot that SQL literals need ("5,25" becomes
                            ' "5.25"). Convert.ToInt32 writes the Boolean as 1 or 0.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO,    CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO,             VL_TITULO,                                   CD_MOEDA,                                                            VL_TITULO_MOEDA, VL_COTACAO, DS_ESPECIE,                     X_MOVIMENTA_LIMITE_CREDITO) " &
                                                      "SELECT " & vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "             CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO,          CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, DS_OBS, " & CStr(Int64.Parse(Nr_Documento)) & ", " & Vl_Total_Titulo & " - VL_ADMINISTRADORA_TEF,  CD_MOEDA, (" & Vl_Total_Titulo & "  - VL_ADMINISTRADORA_TEF) / " & Replace(CStr(CDbl(Vl_Cotacao)), ",", ".") & ", VL_COTACAO,       'NF', " & Convert.ToInt32(X_Movimenta_Limite_Credito) & " " &
                                                      "FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
                        Else
                            ' This path also runs when Cod_Moeda is not numeric or the rate is
                            ' zero or negative. It writes the title only in local value, without
                            ' VL_TITULO_MOEDA or VL_COTACAO.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO,    CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, CD_MOEDA,  DS_ESPECIE,    X_MOVIMENTA_LIMITE_CREDITO) " &
                                                      "SELECT " & vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "             CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO,          CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, DS_OBS, " & CStr(Int64.Parse(Nr_Documento)) & ", " & Vl_Total_Titulo & " - VL_ADMINISTRADORA_TEF,  CD_MOEDA, 'NF',       " & Convert.ToInt32(X_Movimenta_Limite_Credito) & " " &
                                                      "FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
                        End If
                    Else
                        ' For issued notes the values come from a different view. NR_DOCUMENTO and
                        ' VL_TOTAL are taken as the view holds them, with no discount or TEF
                        ' deduction, no currency columns and no credit-limit flag.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_EMITIDA, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO,   DS_ESPECIE) " &
                                                  "SELECT " & vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "             CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA,         15,              CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL,   'NF'      " &
                                                  "FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_EMITIDAS WHERE CD_NOTA = " & Cod_Lancamento_NF)
                    End If
                End If

                .Close()

                Rst_Titulo_AReceber = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
            Application.DoEvents()

            ' ADO Execute returns no generated key, so the header just inserted is found again
            ' through the same invoice column used for the insert.
            Rst_Titulo_AReceber_Parcelas = New ADODB.Recordset
            With Rst_Titulo_AReceber_Parcelas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If X_Gerar_Outras = False Then
                    _SQL = "SELECT CD_LANCAMENTO " &
                   "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER  " &
                   "WHERE CD_NOTA_FATURAMENTO  = " & Cod_Lancamento_NF
                Else
                    _SQL = "SELECT CD_LANCAMENTO " &
                   "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER  " &
                   "WHERE CD_NOTA_EMITIDA  = " & Cod_Lancamento_NF
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Titulo_AReceber_Parcelas, _SQL)

                _SQL = String.Empty

                ' When the view produced no header row, Cod_Titulo_AReceber stays 0, and that 0 is
                ' the value the instalment inserts below receive.
                If .RecordCount = 0 Then
                    Cod_Titulo_AReceber = 0
                Else
                    ' If several titles share the invoice, the first row's code is taken.
                    Cod_Titulo_AReceber = CLng(.Fields("CD_LANCAMENTO").Value)
                End If

                .Close()

                Rst_Titulo_AReceber_Parcelas = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Receber."
            Application.DoEvents()

            Rst_Sel_Parcelas_NFS = New ADODB.Recordset
            With Rst_Sel_Parcelas_NFS
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Instalments are read from the billing-invoice instalment table in both
                ' X_Gerar_Outras modes, matched on the invoice code parsed at the top.
                _SQL = "SELECT CD_LANCAMENTO, CD_CARTEIRA, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, VL_COMISSAO_PARCELA " &
                       "FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS  " &
                       "WHERE CD_LANCAMENTO  = " & Cod_Lancamento_NF

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Sel_Parcelas_NFS, _SQL)

                _SQL = String.Empty

                ' With no instalment rows, the header alone remains and the method still returns
                ' True.
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        If X_Gerar_Outras = False Then
                            ' This repeats the header's currency test, so header and instalments
                            ' agree on whether the currency columns are filled. VL_PARCELA_MOEDA
                            ' is the raw instalment divided by the rate, so 475 at a rate of 5
                            ' gives 95. The financial discount is not applied to instalment
                            ' values.
                            If IsNumeric(Cod_Moeda) AndAlso CDbl(Vl_Cotacao) > 0 Then
                                ' A DBNull carteira becomes the SQL keyword NULL. The due date is
                                ' formatted year-month-day, so the server reads it the same way
                                ' whatever the client locale is.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,           CD_CARTEIRA,                                                                                NR_PARCELA,                         CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO,                                                                                     VL_PARCELA,                                             VL_PARCELA_MOEDA,                                                         VL_COMISSAO_PARCELA) " &
                                                          "VALUES                                                  (" & Cod_Titulo_AReceber & " , " &
                                                          IIf(IsDBNull(.Fields("CD_CARTEIRA").Value), "NULL", .Fields("CD_CARTEIRA").Value) & ", " &
                                                          .Fields("NR_PARCELA").Value & ", " &
                                                          Variaveis.Codigo_Usuario & ", " &
                                                          Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" &
                                                          Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                                          Replace(CStr(.Fields("VL_PARCELA").Value), ",", ".") & ", " &
                                                          Replace(CStr(.Fields("VL_PARCELA").Value / CDbl(Vl_Cotacao)), ",", ".") & "," &
                                                          Replace(CStr(.Fields("VL_COMISSAO_PARCELA").Value), ",", ".") & ")")
                            Else
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,           CD_CARTEIRA,                                                                                NR_PARCELA,                         CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO,                                                                                     VL_PARCELA,                                            VL_COMISSAO_PARCELA) " &
                                                          "VALUES                                                  (" & Cod_Titulo_AReceber & " , " &
                                                          IIf(IsDBNull(.Fields("CD_CARTEIRA").Value), "NULL", .Fields("CD_CARTEIRA").Value) & ", " &
                                                          .Fields("NR_PARCELA").Value & ", " &
                                                          Variaveis.Codigo_Usuario & ", " &
                                                          Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" &
                                                          Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                                          Replace(CStr(.Fields("VL_PARCELA").Value), ",", ".") & "," &
                                                          Replace(CStr(.Fields("VL_COMISSAO_PARCELA").Value), ",", ".") & ")")
                            End If
                        Else
                            ' The column order differs from the other two inserts, so the VALUES
                            ' list is ordered to match: CD_CARTEIRA comes after the user codes. No
                            ' currency conversion is done here.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,                    NR_PARCELA,                 CD_USUARIO,             CD_USUARIOAT,           CD_CARTEIRA,                                                                           DT_VENCIMENTO,                                                                                     VL_PARCELA,                                            VL_COMISSAO_PARCELA) " &
                                                      "VALUES                                                  (" & Cod_Titulo_AReceber & " , " &
                                                      .Fields("NR_PARCELA").Value & ", " &
                                                      Variaveis.Codigo_Usuario & ", " &
                                                      Variaveis.Codigo_Usuario & ", " &
                                                      IIf(IsDBNull(.Fields("CD_CARTEIRA").Value), "NULL", .Fields("CD_CARTEIRA").Value) & ", CONVERT(DATETIME, '" &
                                                      Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                                      Replace(CStr(.Fields("VL_PARCELA").Value), ",", ".") & "," &
                                                      Replace(CStr(.Fields("VL_COMISSAO_PARCELA").Value), ",", ".") & ")")
                        End If

                        ' Without MoveNext the loop would never reach EOF.
                        .MoveNext()
                    Loop
                End If

                .Close()

                Rst_Sel_Parcelas_NFS = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto. Titulos Gerados com Sucesso."

            Cod_Titulo_AReceber = 0

            Return True

        Catch ex As Exception
            ' The method name is added to the message so the report shows where the failure
            ' happened. Returning False tells the caller that the title may be incomplete.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Return False
        End Try

    End Function
End Class
