' Applies a customer's open advance balance to the receivable instalments of a freshly billed
' invoice, as part of the invoicing form. Two grouped queries on TBL_ENTIDADES_ADIANTAMENTOS give
' the used (VL_SAIDA) and received (VL_ENTRADA) totals for each outgoing bank account. The first
' account whose received total exceeds its used total supplies the balance offered to the user. If
' the user accepts, the invoice's receivable title is found and its instalments are walked in turn
' inside a transaction, each one consuming as much of the balance as it can. Each instalment
' touched gets a payment row, a call to the accounting procedure and a new outgoing advance row,
' while the main form's status bar reports progress.
#Region "Imports"

Imports ADODB

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports Newtonsoft
Imports System.Math

Imports dalroLor.Ambiente
Imports System.Data.SqlClient

Imports Mivorio.Empresarial.Design.ViewModels.FaturarPedidosViewModel
Imports System.Runtime.CompilerServices

Imports Mivorio.Empresarial.Bibliotecas.Padronizacao_Campos
Imports System.Data.Common
Imports System.Collections.Generic
Imports Newtonsoft.Json.Linq

#End Region

Partial Public Class frm_Notas_Faturamento_Dinamico


    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Offers the customer's open advance balance against the receivable instalments of the invoice
    ''' identified by codigoLancamentoNf. For each instalment it covers, it inserts a payment, posts
    ''' accounting entries and records the amount used. Any exception goes to Trata_Erros, and rows
    ''' already written for the instalments are rolled back.
    ''' </summary>
    Private Sub UtilizarSaldoAdiantamento(ByVal codigoLancamentoNf As Integer, ByVal codigoCliente As Integer, ByVal dateEmissao As String, ByVal numeroDocumento As String)
        Try

            ' The amounts are declared as String and rely on VB's implicit conversions: arithmetic
            ' turns them into Double, and assigning the result turns it back into text in the
            ' current culture's number format.
            Dim Valor_Adto_Saida As String = 0
            Dim Valor_Adto_Entrada As String = 0
            Dim Valor_Adiantamento_Utilizar As String = 0
            Dim Valor_Utilizar As String = 0
            Dim Valor_Baixa As String = 0

            ' Filled only after the user accepts the balance, from the advances recordset's
            ' current row; every write below uses it as the bank account.
            Dim Conta_Bancaria_Debitar As String = String.Empty
            ' The customer's name is read only to build the confirmation prompt text.
            Dim Nome_Cliente As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES",
                                        String.Format("CD_ENTIDADE = {0}", codigoCliente),
                                        "", "")

            ' Each status update is followed by Application.DoEvents so the label repaints while
            ' the synchronous database work runs on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Cliente Atual tem Adiantamentos."
            Application.DoEvents()

            Dim R_Adiantamentos_Cliente As New ADODB.Recordset
            Dim strSQL As String = ""
            Dim Rstemp As New ADODB.Recordset

            ' A client-side cursor is set because ADO gives a real RecordCount with it, and the
            ' count guards below depend on that.
            With R_Adiantamentos_Cliente
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' When the flag is clear, the sums are restricted to the current branch; otherwise they
            ' cover every branch of the company. HAVING limits the groups to this customer's
            ' advances.
            If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                strSQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & codigoCliente & " AND X_ADTO_CLIENTE = 1 "
            Else
                strSQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & codigoCliente & " AND X_ADTO_CLIENTE = 1 "
            End If

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, R_Adiantamentos_Cliente, strSQL)

            strSQL = String.Empty

            ' The grouping returns one row per outgoing bank account. Each account's used sum is
            ' kept so its open balance can be worked out from the VL_ENTRADA rows below.
            Dim Saidas_Por_Conta As New Dictionary(Of String, Double)
            ' An empty result leaves the dictionary empty, and every account in the second query
            ' is then treated as having used nothing.
            If R_Adiantamentos_Cliente.RecordCount > 0 Then
                Do While Not R_Adiantamentos_Cliente.EOF
                    ' Because HAVING fixes both the entity and the flag, each group is identified
                    ' by its account alone, so each key is written once. Indexer assignment is
                    ' used instead of Add, which means a repeated key would overwrite rather than
                    ' throw.
                    Saidas_Por_Conta(R_Adiantamentos_Cliente.Fields("CD_CONTA_CORRENTE_SAIDA").Value.ToString) = CDbl(R_Adiantamentos_Cliente.Fields("VL_SAIDA").Value)
                    R_Adiantamentos_Cliente.MoveNext()
                Loop
            End If

            ' Closed here so the same recordset object can be reopened with the VL_ENTRADA query.
            If R_Adiantamentos_Cliente.State = 1 Then R_Adiantamentos_Cliente.Close()

            If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                strSQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & codigoCliente & " AND X_ADTO_CLIENTE = 1"
            Else
                strSQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & codigoCliente & " AND X_ADTO_CLIENTE = 1"
            End If

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, R_Adiantamentos_Cliente, strSQL)

            strSQL = String.Empty

            ' The recordset stops on the first account with an open balance, so the amounts and
            ' the account read later belong together. With none, the totals stay at 0.
            If R_Adiantamentos_Cliente.RecordCount > 0 Then
                Do While Not R_Adiantamentos_Cliente.EOF
                    ' An account that has VL_SAIDA rows but no VL_ENTRADA group is not returned
                    ' here, so it is never offered.
                    Dim Conta_Adto As String = R_Adiantamentos_Cliente.Fields("CD_CONTA_CORRENTE_SAIDA").Value.ToString
                    Dim Saida_Conta As Double = 0
                    If Saidas_Por_Conta.ContainsKey(Conta_Adto) Then Saida_Conta = Saidas_Por_Conta(Conta_Adto)
                    ' Worked example: account A received 500 and used 350, leaving an open balance
                    ' of 150, so A is chosen. Account B received 100 and used 100, which rounds to
                    ' 0, so B is skipped wherever it comes in the order.
                    If Round(CDbl(R_Adiantamentos_Cliente.Fields("VL_ENTRADA").Value) - Saida_Conta, 2) > 0 Then
                        Valor_Adto_Entrada = R_Adiantamentos_Cliente.Fields("VL_ENTRADA").Value
                        Valor_Adto_Saida = Saida_Conta
                        Exit Do
                    End If
                    R_Adiantamentos_Cliente.MoveNext()
                Loop
            End If

            ' With the example figures this gives 500 - 350 = 150. When no account qualified, both
            ' strings are still "0" and the result is 0, which makes the check below skip
            ' everything.
            Valor_Adiantamento_Utilizar = Valor_Adto_Entrada - Valor_Adto_Saida
            ' "Standard" formats the value with two decimals and group separators. If the
            ' resulting text cannot be read back as a number, it is reset to "0".
            Valor_Adiantamento_Utilizar = Format(Valor_Adiantamento_Utilizar, "Standard")
            If Not IsNumeric(Valor_Adiantamento_Utilizar) Then Valor_Adiantamento_Utilizar = "0"

            ' Five gates must all pass before anything is written: a non-zero balance, a positive
            ' balance, the X_Permitir_Baixar_Adto setting, a receivable title for the invoice, and
            ' a Yes from the user. If any gate fails, the method only closes the recordset and
            ' returns.
            If Not Valor_Adiantamento_Utilizar = 0 Then
                If Valor_Adiantamento_Utilizar > 0 Then
                    If Variaveis.X_Permitir_Baixar_Adto = True Then

                        frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento CR."
                        Application.DoEvents()
                        ' Looks up the receivable title linked to the invoice through
                        ' CD_NOTA_FATURAMENTO. If no numeric code comes back, the prompt is never
                        ' shown.
                        Dim Lancamento_CR As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_NOTA_FATURAMENTO = " & codigoLancamentoNf, "", "")

                        If IsNumeric(Lancamento_CR) Then
                            ' A return value of 6 is MsgBoxResult.Yes. DefaultButton2 makes No the
                            ' default button, so pressing Enter declines the offer.
                            If MsgBox(String.Format("Atenção! O cliente {0} possui adiantamento em aberto.", Nome_Cliente) + vbNewLine &
                                    "Saldo de adiantamentos em aberto: " & Valor_Adiantamento_Utilizar & vbNewLine &
                                     "Deseja usar o saldo de adiantamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = 6 Then

                                ' This reads the recordset from the VL_ENTRADA query, which is
                                ' still open, so it must stay open until here. It stands on the
                                ' row of the account whose balance was offered, and every payment
                                ' and advance row below is booked against it.
                                Conta_Bancaria_Debitar = R_Adiantamentos_Cliente.Fields("CD_CONTA_CORRENTE_SAIDA").Value

                                Dim Conta_Contabil As String = ""
                                Dim Codigo_Historico_Adiantamento As String = ""

                                frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                Application.DoEvents()

                                With Rstemp
                                    .ActiveConnection = ConexaoBd.CnBanco
                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                End With
                                ' The query has no ORDER BY, so instalments are consumed in the
                                ' order the server returns them.
                                strSQL = "SELECT NR_PARCELA, VL_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = " & Lancamento_CR
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rstemp, strSQL)
                                strSQL = String.Empty

                                ' If the title has no instalments, nothing is written, and Rstemp
                                ' is closed further down.
                                If Rstemp.RecordCount > 0 Then
                                    ' Every payment row is booked against the customer's ledger
                                    ' account. If no numeric account is found, control goes to the
                                    ' warning in the Else branch and no write happens.
                                    Conta_Contabil = Busca_Conta_Contabil(codigoCliente)
                                    If IsNumeric(Conta_Contabil) Then
                                        ' The running balance starts at the full offered amount
                                        ' and shrinks as each instalment is paid.
                                        Valor_Utilizar = CDbl(Valor_Adiantamento_Utilizar)

                                        Dim Rs_Conf As New DataSet
                                        ' The advance history code comes from the first row of the
                                        ' first table in the branch settings, and only a numeric
                                        ' value is accepted.
                                        Rs_Conf = Get_Configuracoes_Filial()

                                        If Rs_Conf.Tables.Count > 0 Then
                                            If Rs_Conf.Tables(0).Rows.Count > 0 Then
                                                If IsNumeric(Rs_Conf.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString) Then
                                                    Codigo_Historico_Adiantamento = Rs_Conf.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString
                                                End If
                                            End If
                                        End If

                                        ' If the branch setting is missing, the user is warned but
                                        ' processing continues. The code falls back to a
                                        ' CD_HISTORICO taken from TBL_CONTABIL_HISTORICO, using
                                        ' whichever row Busca_Campo_Tabela returns for
                                        ' CD_HISTORICO > 0.
                                        If Not IsNumeric(Codigo_Historico_Adiantamento) Then
                                            MsgBox("Histórico de Adiantamentos não Configurado!" & vbNewLine & "Verifique o Cadastro de Filiais." & vbNewLine & "[Menu / Gerenciador Empresa / Cadastro de Filiais].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                            frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                                            Application.DoEvents()
                                            Codigo_Historico_Adiantamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")
                                        End If

                                        ' The transaction starts just before the first write. If
                                        ' it cannot start, the method returns before any row is
                                        ' inserted.
                                        If Transacao_Iniciar(Me) = False Then Exit Sub
                                        ' Worked example: with a balance of 300 and instalments of
                                        ' 200 and 200, the first instalment is paid 200, leaving
                                        ' 100. The second is paid the remaining 100. The loop then
                                        ' exits at the next instalment because the balance is 0.
                                        Do While Not Rstemp.EOF
                                            ' Once the balance reaches 0, the remaining
                                            ' instalments are left untouched.
                                            If Valor_Utilizar > 0 Then

                                                frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título/Adiantamento."
                                                Application.DoEvents()

                                                ' The comparison is strictly greater than. A balance
                                                ' equal to the instalment, such as 200 against 200,
                                                ' goes to the Else branch, which pays the same 200
                                                ' and leaves 0.
                                                If CDbl(Valor_Utilizar) > CDbl(Rstemp.Fields("VL_PARCELA").Value) Then
                                                    Valor_Baixa = Rstemp.Fields("VL_PARCELA").Value

                                                    ' Numbers are joined straight into the SQL. Replace
                                                    ' turns a decimal comma into a dot, so 150,5 becomes
                                                    ' 150.5. The emission date string is parsed with
                                                    ' CType, formatted yyyy/MM/dd and converted with
                                                    ' style 102, which SQL Server reads as yyyy.mm.dd
                                                    ' regardless of its language setting.
                                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS( " & _
                                                                                   "   CD_LANCAMENTO, " & _
                                                                                   "            NR_PARCELA, " & _
                                                                                   "                                 CD_ITEM, CD_EMPRESA, " & _
                                                                                   "            CD_HISTORICO, " & _
                                                                                   "         CD_CONTA_CORRENTE, " & _
                                                                                   "     CD_MOEDA, CD_CONTA_CONTABIL, " & _
                                                                                   "    CD_USUARIO, " & _
                                                                                   "            CD_USUARIOAT, " & _
                                                                                   "      DT_PAGAMENTO, " & _
                                                                                   "                        " & _
                                                                                   "                        " & _
                                                                                   "                        " & _
                                                                                   "CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO)" & vbCrLf & _
                                                                           "VALUES                                                " & _
                                                        "(" & Lancamento_CR & ", " & Rstemp.Fields("NR_PARCELA").Value & ", 1,   " & Variaveis.Codigo_Empresa & ", " & Codigo_Historico_Adiantamento & ", " & Conta_Bancaria_Debitar & ", 1,    " & Conta_Contabil & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CType(dateEmissao, Date), "yyyy/MM/dd") & "', 102), 37,              GETDATE(),   GETDATE(),  " & Replace(CDbl(Valor_Baixa), ",", ".") & ")")

                                                    ' The accounting procedure runs right after each
                                                    ' instalment's payment row is inserted. The branch
                                                    ' is read with CInt(txt_Filial.Text), so non-integer
                                                    ' text there raises an exception and sends control
                                                    ' to the Catch.
                                                    ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CStr(codigoLancamentoNf) & ", 9, " & CInt(txt_Filial.Text) & ", " & Rstemp.Fields("NR_PARCELA").Value & ", 1")

                                                    frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                                    Application.DoEvents()

                                                    ' This row records the used amount against the
                                                    ' chosen account, with that account as both entry
                                                    ' and exit. The next time the VL_SAIDA query runs,
                                                    ' this amount is included in the account's total and
                                                    ' lowers its open balance. The document number has
                                                    ' its quotes doubled before it is placed in
                                                    ' DS_REFERENTE.
                                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS( " & _
                                                                           "   CD_ENTIDADE, " & _
                                                                           "            CD_ITEM, NR_PARCELA, " & _
                                                                           "                                    CD_CONTA_CORRENTE_ENTRADA, " & _
                                                                           " CD_CONTA_CORRENTE_SAIDA, " & _
                                                                           "   CD_EMPRESA, " & _
                                                                           "            CD_FILIAL, " & _
                                                                           "            VL_SAIDA, " & _
                                                                           "                                 DT_LANCAMENTO, " & _
                                                                           "                        " & _
                                                                           "                        " & _
                                                                           "                        " & _
                                                                           "   CD_LCTO_CR, " & _
                                                                           "            DS_REFERENTE, " & _
                                                                           "                        " & _
                                                                           "                 X_ADTO_CLIENTE)" & _
                                                                  "VALUES                                     " & _
                                                        "(" & codigoCliente & ", 1 ,  " & Rstemp.Fields("NR_PARCELA").Value & "," & Conta_Bancaria_Debitar & ", " & Conta_Bancaria_Debitar & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CDbl(Valor_Baixa), ",", ".") & ", CONVERT(DATETIME, '" & Format(CType(dateEmissao, Date), "yyyy/MM/dd") & "', 102), " & Lancamento_CR & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(numeroDocumento, "'", "''") & "', 1)")

                                                Else
                                                    ' The remaining balance is at most this instalment,
                                                    ' so only the remainder is paid and the instalment
                                                    ' is left partly paid.
                                                    Valor_Baixa = CDbl(Valor_Utilizar)

                                                    ' The inserts and the procedure call below match the
                                                    ' other branch; the only difference is that
                                                    ' Valor_Baixa here holds the remaining balance.
                                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS( " & _
                                                                           "   CD_LANCAMENTO, " & _
                                                                           "            NR_PARCELA, " & _
                                                                           "                                 CD_ITEM, CD_EMPRESA, " & _
                                                                           "            CD_HISTORICO, " & _
                                                                           "         CD_CONTA_CORRENTE, " & _
                                                                           "     CD_MOEDA, CD_CONTA_CONTABIL, " & _
                                                                           "    CD_USUARIO, " & _
                                                                           "            CD_USUARIOAT, " & _
                                                                           "      DT_PAGAMENTO, " & _
                                                                           "                        " & _
                                                                           "                        " & _
                                                                           "                        " & _
                                                                           "CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO)" & vbCrLf & _
                                                                   "VALUES                                                " & _
                                                "(" & Lancamento_CR & ", " & Rstemp.Fields("NR_PARCELA").Value & ", 1,   " & Variaveis.Codigo_Empresa & ", " & Codigo_Historico_Adiantamento & ", " & Conta_Bancaria_Debitar & ", 1,    " & Conta_Contabil & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CType(dateEmissao, Date), "yyyy/MM/dd") & "', 102), 37,              GETDATE(),   GETDATE(),  " & Replace(CDbl(Valor_Baixa), ",", ".") & ")")

                                                    ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CStr(codigoLancamentoNf) & ", 9, " & CInt(txt_Filial.Text) & ", " & Rstemp.Fields("NR_PARCELA").Value & ", 1")

                                                    frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                                    Application.DoEvents()

                                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS( " & _
                                                                           "   CD_ENTIDADE, " & _
                                                                           "            CD_ITEM, NR_PARCELA, " & _
                                                                           "                                    CD_CONTA_CORRENTE_ENTRADA, " & _
                                                                           " CD_CONTA_CORRENTE_SAIDA, " & _
                                                                           "   CD_EMPRESA, " & _
                                                                           "            CD_FILIAL, " & _
                                                                           "            VL_SAIDA, " & _
                                                                           "                                 DT_LANCAMENTO, " & _
                                                                           "                        " & _
                                                                           "                        " & _
                                                                           "                        " & _
                                                                           "   CD_LCTO_CR, " & _
                                                                           "            DS_REFERENTE, " & _
                                                                           "                        " & _
                                                                           "                 X_ADTO_CLIENTE)" & _
                                                                  "VALUES                                     " & _
                                                        "(" & codigoCliente & ", 1,   " & Rstemp.Fields("NR_PARCELA").Value & "," & Conta_Bancaria_Debitar & ", " & Conta_Bancaria_Debitar & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CDbl(Valor_Baixa), ",", ".") & ", CONVERT(DATETIME, '" & Format(CType(dateEmissao, Date), "yyyy/MM/dd") & "', 102), " & Lancamento_CR & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(numeroDocumento, "'", "''") & "', 1)")

                                                End If

                                                ' The running balance goes down by the amount just
                                                ' written. In the example it goes 300, then 100,
                                                ' then 0.
                                                Valor_Utilizar = CDbl(Valor_Utilizar) - CDbl(Valor_Baixa)
                                            Else
                                                Exit Do
                                            End If
                                            Rstemp.MoveNext()
                                        Loop
                                        ' The transaction is committed once, after the loop, so
                                        ' all instalments' writes are committed together. If
                                        ' finalizing fails, the method returns early.
                                        If Transacao_Finalizar(Me) = False Then Exit Sub
                                    Else
                                        ' Shown when the customer has no numeric ledger account.
                                        ' In that case the transaction was never started and
                                        ' nothing was written.
                                        MsgBox("Saldo de Adiantamento não pode ser Utilizado!" & vbNewLine & "Entidade não Possui Nenhuma Conta Contábil Vinculada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    End If
                                End If
                                ' This point is reached after the instalment work, whether or not
                                ' any payment was written.
                                If Rstemp.State = 1 Then Rstemp.Close()
                                Rstemp = Nothing
                            End If
                        End If
                    End If
                End If
            End If

            ' On the normal path, the advances recordset stays open until here because the chosen
            ' account is read from its current row.
            If R_Adiantamentos_Cliente.State = 1 Then R_Adiantamentos_Cliente.Close()
            R_Adiantamentos_Cliente = Nothing

        Catch ex As Exception
            ' The rollback is called for any exception, including ones raised before
            ' Transacao_Iniciar was reached.
            Call Transacao_Cancelar(Me)
            ' The error text has the method name appended so the report shows where the failure
            ' happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
