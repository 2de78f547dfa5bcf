' Applies a supplier's open advance balance to the payable instalments generated for the current
' invoice. It first works out the balance: it sums the advances given (VL_SAIDA) on the
' current-account with the largest open balance, then the amounts already used (VL_ENTRADA) on
' that same account. If the balance is positive and the user accepts, it loads the instalments of
' the invoice's payable record. It walks them in the order returned, paying each one from the
' remaining balance, and for each it writes a payment row, a usage row in the advances table and
' an accounting posting. Status-bar text with DoEvents keeps the user informed between the
' blocking database calls.
Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses the supplier's open advance balance to settle the payable instalments of the invoice in
    ''' lbl_Cod, writing for each instalment a payment row, a matching advance-use row and the
    ''' accounting entries. The instalment writes run in one transaction, so if one fails, the
    ''' Catch rolls back the rows already written and reports the message.
    ''' </summary>
    Private Sub Documento_Baixa_Adiantamento()
        ' Every database call below, including the instalment loop, runs inside this Try so that
        ' any exception reaches the single handler at the end.
        Try
            '###################################################################################################
            '(ROTINA PROVISÓRIA ATÉ DEIXAR O MODELO DE DADOS DO ENTRADAS => TITULOS APAGAR

            Dim Vl_Adto_Saida As String = 0
            ' Money values are kept in String variables. Visual Basic converts them to and from
            ' Double implicitly wherever they take part in arithmetic or comparisons.
            Dim Vl_Adto_Entrada As String = 0
            Dim Vl_Adto_Atual As String = 0
            Dim Vl_Pagamento_Atual As String = 0
            Dim Vl_Pagamento_Parcela As String = 0
            Dim Cd_Conta_Corrente_STR As String = ""

            ' DoEvents lets the status bar repaint before the blocking queries run on the UI
            ' thread.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando se o Fornecedor Atual tem Adiantamentos."
            Application.DoEvents()

            Dim Rst_Adto As New ADODB.Recordset
            Dim Rst_Parcelas As New ADODB.Recordset
            Dim Filtro As String = ""

            With Rst_Adto
                ' The same Recordset object is reused for both balance queries, so it is closed
                ' between them.
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO fetch the rows locally, so RecordCount holds the
                ' real row count that the checks below rely on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'Soma a coluna Saida devido ao registro de acerto de pagamento com Else, assim poderemos
                'descobrir o Saldo do Fornecedor pela data também, retornando no Adiantamento o que o
                'Fornecedor realmente Possui em aberto.
                '30/06/2021 - Removendo Filtro por Data X_ADTO_FORNECEDOR = 1 (Movimentação em Lote).
                If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                    ' Restricts the search to the current company and branch. HAVING keeps only
                    ' the groups of the typed supplier that are flagged as supplier advances
                    ' (X_ADTO_FORNECEDOR = 1), which are the same rows the usage inserts below
                    ' create.
                    Filtro = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_ENTRADA " & _
                             "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & _
                             "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") " & _
                             "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " & _
                             "HAVING CD_ENTIDADE = " & Val(txt_Fornecedor.Text) & " AND X_ADTO_FORNECEDOR = 1 " & _
                             "ORDER BY ISNULL(SUM(VL_SAIDA),0) - ISNULL(SUM(VL_ENTRADA),0) DESC"
                Else
                    ' When advances of all branches may be shown, the branch filter is dropped and
                    ' only the company restricts the sum.
                    Filtro = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_ENTRADA " & _
                             "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & _
                             "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " & _
                             "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " & _
                             "HAVING CD_ENTIDADE = " & Val(txt_Fornecedor.Text) & " AND X_ADTO_FORNECEDOR = 1 " & _
                             "ORDER BY ISNULL(SUM(VL_SAIDA),0) - ISNULL(SUM(VL_ENTRADA),0) DESC"
                End If

                ' Opens the query into Rst_Adto through the shared helper. The method and form
                ' names are passed along with it.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Adto, Filtro)
                ' Clears the SQL text so the next query is built from scratch.
                Filtro = String.Empty

                ' Only the first group's sum is read. The query groups by
                ' CD_CONTA_CORRENTE_ENTRADA and orders the accounts by open balance, so the
                ' account with the largest balance comes first and the second sum uses it too.
                If .RecordCount > 0 Then
                    ' If the supplier has no advance group, both values keep their defaults: the
                    ' sum stays 0 and the account stays an empty string.
                    Vl_Adto_Saida = .Fields("VL_SAIDA").Value
                    Cd_Conta_Corrente_STR = .Fields("CD_CONTA_CORRENTE_ENTRADA").Value.ToString()
                End If

                ' State 1 is adStateOpen. The recordset must be closed before it can be opened
                ' again with the second query.
                If .State = 1 Then
                    .Close()
                End If

                'Soma a coluna Entrada devido ao registro de acerto de pagamento com Else, assim poderemos
                'descobrir o Saldo do Fornecedor pela data também, retornando no Adiantamento o que o
                'Fornecedor realmente Possui em aberto.
                '30/06/2021 - Removendo Filtro por Data X_ADTO_FORNECEDOR = 1 (Movimentação em Lote).
                If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                    ' Sums the amounts already used on the account picked above. Val turns an
                    ' empty account string into 0, so with no advances the query looks for account
                    ' 0.
                    Filtro = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA " & _
                             "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & _
                             "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") " & _
                             "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " & _
                             "HAVING CD_ENTIDADE = " & Val(txt_Fornecedor.Text) & " AND X_ADTO_FORNECEDOR = 1" & _
                             " AND CD_CONTA_CORRENTE_ENTRADA = " & Val(Cd_Conta_Corrente_STR)
                Else
                    ' Same usage query, without the branch filter, for the all-branches setting.
                    Filtro = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA " & _
                             "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & _
                             "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " & _
                             "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " & _
                             "HAVING CD_ENTIDADE = " & Val(txt_Fornecedor.Text) & " AND X_ADTO_FORNECEDOR = 1" & _
                             " AND CD_CONTA_CORRENTE_ENTRADA = " & Val(Cd_Conta_Corrente_STR)
                End If

                ' Reopens Rst_Adto with the usage query. Its CD_CONTA_CORRENTE_ENTRADA column is
                ' read again once the user confirms.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Adto, Filtro)
                Filtro = String.Empty

                If .RecordCount > 0 Then
                    ' If no usage rows exist, Vl_Adto_Entrada stays 0, so the whole advance counts
                    ' as open.
                    Vl_Adto_Entrada = .Fields("VL_ENTRADA").Value
                End If

                ' Open balance = advances given minus advances used. For example, 1500 given and
                ' 400 used gives 1100.
                Vl_Adto_Atual = Vl_Adto_Saida - Vl_Adto_Entrada
                ' The "Standard" format rounds to two decimals with group separators, for example
                ' 1100 becomes "1,100.00" (the separators follow the current culture). This text
                ' is what the confirmation prompt shows.
                Vl_Adto_Atual = Format(Vl_Adto_Atual, "Standard")

                ' Any text that no longer parses as a number falls back to zero, and zero skips
                ' the whole settlement.
                If IsNumeric(Vl_Adto_Atual) = False Then
                    Vl_Adto_Atual = 0
                End If

                ' Proceeds only when the balance is strictly positive and the advance-settlement
                ' setting is enabled.
                If Vl_Adto_Atual <> 0 AndAlso Vl_Adto_Atual > 0 AndAlso Variaveis.X_Permitir_Baixar_Adto = True Then

                    My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento CR."
                    Application.DoEvents()

                    ' Looks up the payable record created for this invoice (lbl_Cod). AndAlso
                    ' evaluates IsNumeric first, so the question is only asked when such a record
                    ' exists.
                    Dim Cd_Lcto_AR As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_APAGAR", "CD_ENTRADA_COMPRA = " & lbl_Cod.Text, "", "")
                    ' vbDefaultButton2 makes "No" the default answer, so pressing Enter does not
                    ' use the advance.
                    If IsNumeric(Cd_Lcto_AR) AndAlso _
                        MsgBox("Atenção! O Fornecedor Atual Possui Adiantamento em Aberto." & _
                            vbNewLine & "Saldo de Adiantamentos em Aberto: " & Vl_Adto_Atual & _
                            vbNewLine & "Deseja usar o Saldo de Adiantamento?", _
                            vbQuestion + vbYesNo + vbDefaultButton2, _
                            My.Application.Info.Title) = vbYes Then

                        ' Rst_Adto still holds the usage-query row, whose HAVING clause pins it to
                        ' the account chosen from the first query. Both the payment and the usage
                        ' rows are booked against this account.
                        Cd_Conta_Corrente_STR = Rst_Adto.Fields("CD_CONTA_CORRENTE_ENTRADA").Value

                        Dim Cd_Conta_Contabil_Fornecedor As String = ""
                        Dim Cd_Historico_Config As String = ""

                        My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                        Application.DoEvents()

                        With Rst_Parcelas
                            .ActiveConnection = ConexaoBd.CnBanco
                            ' Client-side cursor again, so RecordCount and EOF on the instalments
                            ' are reliable.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' Gets the number and value of every instalment of the payable record.
                            ' The loop consumes them in the order the server returns them.
                            Filtro = "SELECT NR_PARCELA, VL_PARCELA " & _
                                     "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " & _
                                     "WHERE CD_LANCAMENTO = " & Cd_Lcto_AR
                            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Parcelas, Filtro)
                            Filtro = String.Empty

                            If .RecordCount > 0 Then

                                ' The supplier's ledger account is needed for the payment rows. If
                                ' it is not numeric, nothing is written and the message at the
                                ' Else is shown.
                                Cd_Conta_Contabil_Fornecedor = Busca_Conta_Contabil()

                                If IsNumeric(Cd_Conta_Contabil_Fornecedor) Then

                                    ' Vl_Pagamento_Atual is the part of the advance still left to
                                    ' distribute. Each instalment paid reduces it.
                                    Vl_Pagamento_Atual = CDbl(Vl_Adto_Atual)

                                    Dim dtsConfig As New DataSet
                                    dtsConfig = Get_Configuracoes_Filial()

                                    ' Each level is checked before indexing, so a missing table or
                                    ' an empty result leaves Cd_Historico_Config empty instead of
                                    ' failing.
                                    If dtsConfig.Tables.Count > 0 Then
                                        If dtsConfig.Tables(0).Rows.Count > 0 Then
                                            If IsNumeric(dtsConfig.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").ToString) Then
                                                Cd_Historico_Config = dtsConfig.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").ToString
                                            End If
                                        End If
                                    End If

                                    ' Without a configured history code, the user is warned and
                                    ' the settlement still goes on, using a history code found by
                                    ' a lookup with CD_HISTORICO > 0 in the accounting history
                                    ' table.
                                    If IsNumeric(Cd_Historico_Config) = False Then
                                        MsgBox("Histórico de Adiantamentos não Configurado!" & vbNewLine & "Verifique o Cadastro de Filiais." & _
                                               vbNewLine & "[Menu / Gerenciador Empresa / Cadastro de Filiais].", _
                                               vbExclamation, My.Application.Info.Title)

                                        My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                                        Application.DoEvents()

                                        Cd_Historico_Config = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")

                                    End If

                                    ' Starts the transaction only after all lookups are done, so
                                    ' only the inserts and postings of the loop are grouped. If it
                                    ' cannot start, nothing is written.
                                    If Transacao_Iniciar(Me) = False Then Exit Sub
                                    ' The loop stops when either the instalments run out or the
                                    ' balance is used up, so leftover instalments stay open.
                                    While Not Rst_Parcelas.EOF AndAlso Vl_Pagamento_Atual > 0

                                        My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título/Adiantamento."
                                        Application.DoEvents()

                                        ' If the balance is strictly larger than the instalment,
                                        ' the full instalment is paid. Otherwise, the Else pays
                                        ' whatever balance remains. For example, a balance of 1100
                                        ' against three instalments of 500 pays 500, then 500,
                                        ' then the remaining 100.
                                        If Vl_Pagamento_Atual > CDbl(Rst_Parcelas.Fields("VL_PARCELA").Value) Then
                                            Vl_Pagamento_Parcela = Rst_Parcelas.Fields("VL_PARCELA").Value
                                            ' Writes the payment for this instalment, dated by the
                                            ' entry date. The date is formatted yyyy/MM/dd and
                                            ' converted with style 102, so it does not depend on
                                            ' the server's language. Item, currency and
                                            ' data-origin are fixed literals.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " & _
                                                       "( " & _
                                                       "   CD_LANCAMENTO, " & _
                                                       "   NR_PARCELA, " & _
                                                       "   CD_ITEM, " & _
                                                       "   CD_EMPRESA, " & _
                                                       "   CD_HISTORICO, " & _
                                                       "   CD_CONTA_CORRENTE, " & _
                                                       "   CD_MOEDA, " & _
                                                       "   CD_CONTA_CONTABIL, " & _
                                                       "   CD_USUARIO, " & _
                                                       "   CD_USUARIOAT, " & _
                                                       "   DT_PAGAMENTO, " & _
                                                       "   CD_ORIGEM_DADOS, " & _
                                                       "   DT_CADASTRO, " & _
                                                       "   DT_ATUALIZACAO, " & _
                                                       "   VL_PAGAMENTO " & _
                                                       ") " & _
                                                       "VALUES " & _
                                                       "( " & _
                                                        Cd_Lcto_AR & ", " & _
                                                        Rst_Parcelas.Fields("NR_PARCELA").Value & ", " & _
                                                           "1, " & _
                                                           Variaveis.Codigo_Empresa & ", " & _
                                                           Cd_Historico_Config & ", " & _
                                                           Cd_Conta_Corrente_STR & ", " & _
                                                           "1, " & _
                                                           Cd_Conta_Contabil_Fornecedor & ", " & _
                                                           Variaveis.Codigo_Usuario & ", " & _
                                                           Variaveis.Codigo_Usuario & ", " & _
                                                           "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrada.Text), "yyyy/MM/dd") & "', 102), " & _
                                                           "38, " & _
                                                           "GETDATE(), " & _
                                                           "GETDATE(), " & _
                                                        Replace(CStr(CDbl(Vl_Pagamento_Parcela)), ",", ".") & _
                                                       ")")

                                            ' Updates the status bar before the second insert of
                                            ' the pair.
                                            My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                                            Application.DoEvents()

                                            'Adiciona em Adiantamento ao Fornecedor.
                                            '11/01/2022 - Foram Adicionados os campos CD_LCTO_CP e DS_REFERENTE.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS " & _
                                                       "( " & _
                                                       "   CD_ENTIDADE, " & _
                                                       "   CD_ITEM, " & _
                                                       "   NR_PARCELA, " & _
                                                       "   CD_CONTA_CORRENTE_ENTRADA, " & _
                                                       "   CD_CONTA_CORRENTE_SAIDA, " & _
                                                       "   CD_EMPRESA, " & _
                                                       "   CD_FILIAL, " & _
                                                       "   VL_ENTRADA, " & _
                                                       "   DT_LANCAMENTO, " & _
                                                       "   CD_LCTO_CP, " & _
                                                       "   DS_REFERENTE, " & _
                                                       "   X_ADTO_FORNECEDOR " & _
                                                       ") " & _
                                                       "VALUES " & _
                                                       "( " & _
                                                           Val(txt_Fornecedor.Text) & ", " & _
                                                           "1 , " & _
                                                           " " & Rst_Parcelas.Fields("NR_PARCELA").Value & "," & Cd_Conta_Corrente_STR & ", " & _
                                                           Cd_Conta_Corrente_STR & ", " & _
                                                           Variaveis.Codigo_Empresa & ", " & _
                                                           Variaveis.Codigo_Filial & ", " & _
                                                           Replace(CStr(CDbl(Vl_Pagamento_Parcela)), ",", ".") & _
                                                           ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " & _
                                                           " " & Cd_Lcto_AR & ", " & _
                                                            "'BAIXA DO ADTO NA NF NR.:" & Replace(txt_Documento.Text, "'", "''") & "', 1)")

                                        Else

                                            ' Partial (or exact) payment: the instalment receives
                                            ' the whole remaining balance, which brings
                                            ' Vl_Pagamento_Atual to zero after the subtraction
                                            ' below.
                                            Vl_Pagamento_Parcela = CDbl(Vl_Pagamento_Atual)

                                            ' Same payment row as the full-instalment branch, but
                                            ' with the remaining balance as its amount.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " & _
                                                       "( " & _
                                                       "   CD_LANCAMENTO, " & _
                                                       "   NR_PARCELA, " & _
                                                       "   CD_ITEM, " & _
                                                       "   CD_EMPRESA, " & _
                                                       "   CD_HISTORICO, " & _
                                                       "   CD_CONTA_CORRENTE, " & _
                                                       "   CD_MOEDA, " & _
                                                       "   CD_CONTA_CONTABIL, " & _
                                                       "   CD_USUARIO, " & _
                                                       "   CD_USUARIOAT, " & _
                                                       "   DT_PAGAMENTO, " & _
                                                       "   CD_ORIGEM_DADOS, " & _
                                                       "   DT_CADASTRO, " & _
                                                       "   DT_ATUALIZACAO, " & _
                                                       "   VL_PAGAMENTO " & _
                                                       ") " & _
                                                       "VALUES " & _
                                                       "( " & _
                                                           Cd_Lcto_AR & ", " & _
                                                        Rst_Parcelas.Fields("NR_PARCELA").Value & ", " & _
                                                           "1, " & _
                                                           Variaveis.Codigo_Empresa & ", " & _
                                                           Cd_Historico_Config & ", " & _
                                                           Cd_Conta_Corrente_STR & ", " & _
                                                           "1, " & _
                                                           Cd_Conta_Contabil_Fornecedor & ", " & _
                                                           Variaveis.Codigo_Usuario & ", " & _
                                                           Variaveis.Codigo_Usuario & ", " & _
                                                           "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrada.Text), "yyyy/MM/dd") & "', 102), " & _
                                                           "38, " & _
                                                           "GETDATE(), " & _
                                                           "GETDATE(), " & _
                                                            Replace(CStr(CDbl(Vl_Pagamento_Parcela)), ",", ".") & _
                                                       ")")

                                            My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                                            Application.DoEvents()

                                            'Adiciona em Adiantamento ao Fornecedor.
                                            '11/01/2022 - Foram Adicionados os campos CD_LCTO_CP e DS_REFERENTE.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS " & _
                                                    "( " & _
                                                    "   CD_ENTIDADE, " & _
                                                    "   CD_ITEM, " & _
                                                    "   NR_PARCELA, " & _
                                                    "   CD_CONTA_CORRENTE_ENTRADA, " & _
                                                    "   CD_CONTA_CORRENTE_SAIDA, " & _
                                                    "   CD_EMPRESA, " & _
                                                    "   CD_FILIAL, " & _
                                                    "   VL_ENTRADA, " & _
                                                    "   DT_LANCAMENTO, " & _
                                                    "   CD_LCTO_CP, " & _
                                                    "   DS_REFERENTE, " & _
                                                    "   X_ADTO_FORNECEDOR " & _
                                                    ") " & _
                                                    "VALUES " & _
                                                    "( " & _
                                                        Val(txt_Fornecedor.Text) & ", " & _
                                                        "1,   " & _
                                                        " " & Rst_Parcelas.Fields("NR_PARCELA").Value & "," & Cd_Conta_Corrente_STR & ", " & _
                                                        Cd_Conta_Corrente_STR & ", " & _
                                                        Variaveis.Codigo_Empresa & ", " & _
                                                        Variaveis.Codigo_Filial & ", " & _
                                                        Replace(CStr(CDbl(Vl_Pagamento_Parcela)), ",", ".") & _
                                                        ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " & _
                                                         " " & Cd_Lcto_AR & ", " & _
                                                          "'BAIXA DO ADTO NA NF NR.:" & Replace(txt_Documento.Text, "'", "''") & "', 1)")

                                        End If

                                        ' Subtracting the amount just paid drives the loop
                                        ' condition. It reaches zero at the latest when the Else
                                        ' branch pays out the remainder.
                                        Vl_Pagamento_Atual = Vl_Pagamento_Atual - Vl_Pagamento_Parcela

                                        ' Posts the accounting entries for this instalment's
                                        ' payment, as an accounts-payable posting for item 1. It
                                        ' receives the same connection that carries the open
                                        ' transaction.
                                        Call New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.ContasPagar, ToInteger(Cd_Lcto_AR, 0), Convert.ToInt32(Rst_Parcelas.Fields("NR_PARCELA").Value), 1).ProcessarLancamento()

                                        ' Moves to the next instalment. Without this call the loop
                                        ' would pay the same instalment again until the balance
                                        ' ran out.
                                        Rst_Parcelas.MoveNext()
                                    End While
                                    ' Ends the transaction once every instalment in reach has been
                                    ' paid.
                                    If Transacao_Finalizar(Me) = False Then Exit Sub
                                Else
                                    MsgBox("Saldo de Adiantamento não pode ser Utilizado!" & _
                                           vbNewLine & "Entidade não Possui Nenhuma Conta Contábil Vinculada.", _
                                           vbExclamation, My.Application.Info.Title)
                                End If

                            End If
                        End With

                        ' Releases the instalments recordset after the settlement attempt, whether
                        ' or not it ran.
                        If Rst_Parcelas.State = 1 Then
                            Rst_Parcelas.Close()
                        End If
                        Rst_Parcelas = Nothing

                    End If

                End If

                ' Closes the balance recordset on every normal path, including when no advance was
                ' found or the user declined.
                If Rst_Adto.State = 1 Then
                    Rst_Adto.Close()
                End If
                Rst_Adto = Nothing
            End With

            '###################################################################################################

        Catch ex As Exception
            ' Any exception, including one raised by an insert or a posting inside the loop, ends
            ' up here: the transaction is cancelled first and then the error is reported.
            Call Transacao_Cancelar(Me)
            ' The error report names this method as the event, together with the form name,
            ' through the shared error handler.
            Call Trata_Erros(ex.Message & vbNewLine & _
                                "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, _
                                Me.Name, Nothing)
        End Try
    End Sub
End Class
