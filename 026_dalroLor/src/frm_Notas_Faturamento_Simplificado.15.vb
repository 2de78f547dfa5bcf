' Supports a simplified invoicing form with three jobs: settling an invoice's receivable parcels
' from the customer's open advance balance, reading the invoice's posting status, and deleting the
' invoice's financial entries or payment. The advance routine sums the customer's advance entries
' and exits from TBL_ENTIDADES_ADIANTAMENTOS and takes the difference as the balance. After the
' user confirms, it walks the invoice's receivable parcels inside one transaction. For each parcel
' it writes a settlement, runs the accounting procedure and records an advance exit, until the
' balance is used up. CodigoNumerico normalises the numeric codes taken from form controls before
' they are placed into SQL text.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Windows.Forms
Imports System.Math
Imports System.Data
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports nMivorio.Tools
Imports nMivorio.Utils.Extensions
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Métodos"

#Region "Baixar Adiantamento"
    ''' <summary>
    ''' Offers the customer's positive advance balance for the current invoice and, if the user
    ''' accepts, applies it parcel by parcel. Each amount used is written back as VL_SAIDA, so a
    ''' later run sees a smaller balance.
    ''' </summary>
    Private Sub Documento_Baixa_Adiantamento()

        Try

            ' The amounts are kept as strings and converted with CDbl at each arithmetic step, so
            ' each assignment turns the result back into text.
            Dim x_Saidas As String = 0
            Dim x_Entradas As String = 0
            Dim x_Saldo As String = 0
            Dim x_Restante As String = 0
            Dim x_Parcela As String = 0
            Dim X_CD_CONTA_CORRENTE_SAIDA As String = ""


            ' DoEvents lets the status bar repaint before the blocking queries run.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Cliente Atual tem Adiantamentos."
            Application.DoEvents()

            ' RsEntSai is reused for both sum queries, and Rsx holds the invoice's parcels.
            Dim RsEntSai As New ADODB.Recordset
            Dim Rsx As New ADODB.Recordset
            Dim X_Sql As String = ""

            With RsEntSai
                .ActiveConnection = cnBanco
                ' 3 is adUseClient. A client-side cursor makes RecordCount return the real row
                ' count that the checks below depend on.
                .CursorLocation = 3

                ' With this flag clear, both queries also filter by the current branch; otherwise
                ' they cover the whole company.
                If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                    X_Sql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA " &
                              "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                              "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " &
                                    "(CD_FILIAL = " & Variaveis.Codigo_Filial & ") " &
                          "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
                            "HAVING CD_ENTIDADE = " & CodigoNumerico(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1 "
                Else
                    X_Sql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA " &
                              "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                              "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                          "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
                            "HAVING CD_ENTIDADE = " & CodigoNumerico(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1 "
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsEntSai, X_Sql)


                X_Sql = String.Empty
                ' The sums are grouped per CD_CONTA_CORRENTE_SAIDA, and the rows of all accounts
                ' are added. With no matching row the value stays 0.
                If .RecordCount > 0 Then
                    Do While .EOF = False
                        x_Saidas = CDbl(x_Saidas) + CDbl(.Fields("VL_SAIDA").Value)
                        .MoveNext()
                    Loop
                End If
                ' The recordset is closed so the same object can be reopened with the entries
                ' query.
                If .State = 1 Then .Close()

                If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                    X_Sql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA " &
                           "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                           "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " &
                                 "(CD_FILIAL = " & Variaveis.Codigo_Filial & ") " &
                       "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
                         "HAVING CD_ENTIDADE = " & CodigoNumerico(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1"
                Else
                    X_Sql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA " &
                           "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                           "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                         "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
                            "HAVING CD_ENTIDADE = " & CodigoNumerico(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsEntSai, X_Sql)


                X_Sql = String.Empty
                If .RecordCount > 0 Then
                    Do While .EOF = False
                        x_Entradas = CDbl(x_Entradas) + CDbl(.Fields("VL_ENTRADA").Value)
                        .MoveNext()
                    Loop
                    ' Rewinds after summing so the account code can be read from the first row
                    ' further down. If there is no entry row, the entries sum is 0 and the balance
                    ' cannot be positive, so that read is never reached.
                    .MoveFirst()
                End If

                ' Example: entries 500 and exits 350 give a balance of 150. Format "Standard" adds
                ' thousands separators and two decimals, and the IsNumeric check falls back to "0"
                ' if the formatted text does not parse.
                x_Saldo = CDbl(x_Entradas) - CDbl(x_Saidas)
                x_Saldo = Format(x_Saldo, "Standard")
                If Not IsNumeric(x_Saldo) Then x_Saldo = "0"

                ' Only a positive balance is offered; a zero or negative balance skips to cleanup
                ' without prompting.
                If CDbl(x_Saldo) <> 0 Then
                    If CDbl(x_Saldo) > 0 Then
                        If Variaveis.X_Permitir_Baixar_Adto Then
                            frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento CR."
                            Application.DoEvents()
                            ' Reads the receivable launch of this invoice. A non-numeric result
                            ' means the invoice has no receivable, and nothing further happens.
                            Dim x_Lancamento As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_NOTA_FATURAMENTO = " & CodigoNumerico(lbl_Cod.Text), "", "")
                            If IsNumeric(x_Lancamento) Then
                                If MsgBox("Atenção! O Cliente Atual Possui Adiantamento em Aberto." & vbCrLf & "Saldo de Adiantamentos em Aberto: " & x_Saldo & vbCrLf & "Deseja usar o Saldo de Adiantamento?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                                    ' Only the current-account code of the first grouped entry row
                                    ' is used, for both the settlement and the new advance row.
                                    X_CD_CONTA_CORRENTE_SAIDA = .Fields("CD_CONTA_CORRENTE_SAIDA").Value
                                    Dim X_CodigoContaContabil As String = ""
                                    Dim X_CodigoHistoricoAdto As String = ""
                                    frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                    Application.DoEvents()
                                    With Rsx
                                        .ActiveConnection = cnBanco
                                        .CursorLocation = 3
                                        ' Parcels are consumed in the order the query returns
                                        ' them.
                                        X_Sql = "SELECT NR_PARCELA, VL_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = " & x_Lancamento
                                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rsx, X_Sql)


                                        X_Sql = String.Empty
                                        If .RecordCount > 0 Then
                                            ' Without a numeric accounting account the balance is
                                            ' not used, and the message further down is shown
                                            ' instead.
                                            X_CodigoContaContabil = Busca_Conta_Contabil()
                                            If IsNumeric(X_CodigoContaContabil) Then
                                                ' The remaining balance starts at the full balance
                                                ' and falls by each amount applied.
                                                x_Restante = CDbl(x_Saldo)
                                                Dim Ds_ As New DataSet
                                                Ds_ = Get_Configuracoes_Filial()

                                                If Ds_.Tables.Count > 0 Then
                                                    If Ds_.Tables(0).Rows.Count > 0 Then
                                                        ' The branch configuration supplies the advance
                                                        ' history code, which is taken only when it is
                                                        ' numeric.
                                                        If IsNumeric(Ds_.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString) Then
                                                            X_CodigoHistoricoAdto = Ds_.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString
                                                        End If
                                                    End If
                                                End If

                                                ' When the branch has no history code, the user is
                                                ' warned and the code is then filled from
                                                ' TBL_CONTABIL_HISTORICO with the condition
                                                ' CD_HISTORICO > 0, so processing continues.
                                                If Not IsNumeric(X_CodigoHistoricoAdto) Then
                                                    MsgBox("Histórico de Adiantamentos não Configurado!" & vbCrLf & "Verifique o Cadastro de Filiais." & vbCrLf & "[Menu / Gerenciador Empresa / Cadastro de Filiais].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                                    frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                                                    Application.DoEvents()
                                                    X_CodigoHistoricoAdto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")
                                                End If

                                                ' The inserts below run only after a transaction has
                                                ' started; if it cannot start, the method leaves
                                                ' without writing.
                                                If Transacao_Iniciar(Me) = False Then Exit Sub
                                                Do While Not .EOF
                                                    ' Once the remainder reaches 0, the loop stops even
                                                    ' if parcels remain.
                                                    If CDbl(x_Restante) > 0 Then
                                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título/Adiantamento."
                                                        Application.DoEvents()

                                                        ' A parcel smaller than the remainder is settled in
                                                        ' full. Otherwise, including an exact match, only
                                                        ' the remainder is applied. Example: balance 150
                                                        ' with two parcels of 100 gives 100 on the first and
                                                        ' 50 on the second.
                                                        If CDbl(x_Restante) > CDbl(.Fields("VL_PARCELA").Value) Then
                                                            x_Parcela = .Fields("VL_PARCELA").Value
                                                            ' The baixa, the accounting call and the advance row
                                                            ' are separate Execute calls inside one transaction.
                                                            ' An exception in any of them undoes the rows written
                                                            ' by the loop before the handler reports it.
                                                            cnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(" &
                                                                            "    CD_LANCAMENTO," &
                                                                            "             NR_PARCELA," &
                                                                            "                                  CD_ITEM," &
                                                                            " CD_EMPRESA," &
                                                                            "             CD_HISTORICO," &
                                                                            "          CD_CONTA_CORRENTE," &
                                                                            "      CD_MOEDA," &
                                                                            " CD_CONTA_CONTABIL," &
                                                                            "     CD_USUARIO," &
                                                                            "             CD_USUARIOAT," &
                                                                            "       DT_PAGAMENTO," &
                                                                            "                                                                         CD_ORIGEM_DADOS," &
                                                                            " DT_CADASTRO," &
                                                                            " DT_ATUALIZACAO," &
                                                                            " VL_PAGAMENTO)" &
                                                                            vbCrLf &
                                                                  "VALUES                                                (" & x_Lancamento & ", " & .Fields("NR_PARCELA").Value & ", 1,   " & Variaveis.Codigo_Empresa & ", " & x_CodigoHistoricoAdto & ", " & x_CD_CONTA_CORRENTE_SAIDA & ", 1,    " & x_CodigoContaContabil & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), 37,              GETDATE(),   GETDATE(),  " & Replace(CStr(CDbl(x_Parcela)), ",", ".") & ")")

                                                            ' Runs the accounting stored procedure for this
                                                            ' invoice, branch and parcel right after the
                                                            ' settlement row is written.
                                                            cnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CodigoNumerico(lbl_Cod.Text) & ", 9, " & CodigoNumerico(ed_Filial.Text) & ", " & .Fields("NR_PARCELA").Value & ", 1")


                                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                                            Application.DoEvents()
                                                            ' Recording the amount used as VL_SAIDA is what
                                                            ' lowers the balance computed at the top of this
                                                            ' method the next time it runs.
                                                            cnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                                                            "    CD_ENTIDADE," &
                                                                            "             CD_ITEM," &
                                                                            " NR_PARCELA," &
                                                                            "                                     CD_CONTA_CORRENTE_ENTRADA," &
                                                                            "  CD_CONTA_CORRENTE_SAIDA," &
                                                                            "    CD_EMPRESA," &
                                                                            "             CD_FILIAL," &
                                                                            "             VL_SAIDA," &
                                                                            "                                  DT_LANCAMENTO," &
                                                                            "                                                                            CD_LCTO_CR," &
                                                                            "             DS_REFERENTE," &
                                                                            "                                          X_ADTO_CLIENTE)" &
                                                                  "VALUES                                     (" & CodigoNumerico(txt_Cliente.Text) & ", 1 ,  " & .Fields("NR_PARCELA").Value & "," & X_CD_CONTA_CORRENTE_SAIDA & ", " & X_CD_CONTA_CORRENTE_SAIDA & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CStr(CDbl(x_Parcela)), ",", ".") & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " & x_Lancamento & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(ed_Documento.Text, "'", "''") & "', 1)")
                                                        Else
                                                            ' The last, partial step applies only what is left
                                                            ' of the balance.
                                                            x_Parcela = CStr(CDbl(x_Restante))
                                                            ' Replace swaps a decimal comma for a point so the
                                                            ' amount is a valid SQL numeric literal. Example:
                                                            ' 50,5 becomes 50.5.
                                                            cnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(" &
                                                                            "    CD_LANCAMENTO," &
                                                                            "             NR_PARCELA," &
                                                                            "                                  CD_ITEM," &
                                                                            " CD_EMPRESA," &
                                                                            "             CD_HISTORICO," &
                                                                            "          CD_CONTA_CORRENTE," &
                                                                            "      CD_MOEDA," &
                                                                            " CD_CONTA_CONTABIL," &
                                                                            "     CD_USUARIO," &
                                                                            "             CD_USUARIOAT," &
                                                                            "       DT_PAGAMENTO," &
                                                                            "                                                                         CD_ORIGEM_DADOS," &
                                                                            " DT_CADASTRO," &
                                                                            " DT_ATUALIZACAO," &
                                                                            " VL_PAGAMENTO)" &
                                                                            vbCrLf &
                                                                  "VALUES                                                (" & x_Lancamento & ", " & .Fields("NR_PARCELA").Value & ", 1,   " & Variaveis.Codigo_Empresa & ", " & x_CodigoHistoricoAdto & ", " & X_CD_CONTA_CORRENTE_SAIDA & ", 1,    " & x_CodigoContaContabil & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), 37,              GETDATE(),   GETDATE(),  " & Replace(CStr(CDbl(x_Parcela)), ",", ".") & ")")

                                                            cnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CodigoNumerico(lbl_Cod.Text) & ", 9, " & CodigoNumerico(ed_Filial.Text) & ", " & .Fields("NR_PARCELA").Value & ", 1")


                                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                                            Application.DoEvents()
                                                            cnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                                                            "    CD_ENTIDADE," &
                                                                            "             CD_ITEM," &
                                                                            " NR_PARCELA," &
                                                                            "                                     CD_CONTA_CORRENTE_ENTRADA," &
                                                                            "  CD_CONTA_CORRENTE_SAIDA," &
                                                                            "    CD_EMPRESA," &
                                                                            "             CD_FILIAL," &
                                                                            "             VL_SAIDA," &
                                                                            "                                  DT_LANCAMENTO," &
                                                                            "                                                                            CD_LCTO_CR," &
                                                                            "             DS_REFERENTE," &
                                                                            "                                          X_ADTO_CLIENTE)" &
                                                                  "VALUES                                     (" & CodigoNumerico(txt_Cliente.Text) & ", 1,   " & .Fields("NR_PARCELA").Value & "," & X_CD_CONTA_CORRENTE_SAIDA & ", " & X_CD_CONTA_CORRENTE_SAIDA & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CStr(CDbl(x_Parcela)), ",", ".") & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " & x_Lancamento & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(ed_Documento.Text, "'", "''") & "', 1)")
                                                        End If
                                                        ' Example: 150 minus 100 leaves 50, which the next
                                                        ' parcel uses, and 50 minus 50 leaves 0, which ends
                                                        ' the loop.
                                                        x_Restante = CStr(CDbl(x_Restante) - CDbl(x_Parcela))
                                                        .MoveNext()
                                                    Else
                                                        Exit Do
                                                    End If
                                                Loop
                                                ' Commits the settlements, accounting calls and
                                                ' advance rows together.
                                                If Transacao_Finalizar(Me) = False Then Exit Sub
                                            Else
                                                MsgBox("Saldo de Adiantamento não pode ser Utilizado!" & vbCrLf & "Entidade não Possui Nenhuma Conta Contábil Vinculada.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                            End If
                                        End If
                                        ' Rsx is closed here on both the applied and the
                                        ' not-applied paths inside this block.
                                        If .State = 1 Then .Close()
                                    End With
                                    Rsx = Nothing
                                End If
                            End If
                        End If
                    End If
                End If

                ' Releases the sums recordset whether or not the balance was used.
                If RsEntSai.State = 1 Then RsEntSai.Close()
                RsEntSai = Nothing
            End With

        Catch Ex As Exception
            ' Any failure, including a FormatException from CodigoNumerico, lands here, and the
            ' open transaction is cancelled.
            Call Transacao_Cancelar(Me)
            ' Errors are reported here and not rethrown, so the caller cannot tell whether the
            ' advance was applied.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Returns the posting status of the current invoice, read from TBL_NOTAS_FATURAMENTO by its
    ''' code.
    ''' </summary>
    Private Function ConsultarStatusLancamentoDocumento() As EStatusLancamento

        Try

            ' CD_STATUS comes back as text. It is turned into an integer through the ToInt
            ' extension and then into EStatusLancamento through ToEnum, with Pendente passed as
            ' ToEnum's argument.
            Return Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CodigoNumerico(lbl_Cod.Text), "", "").ToInt.ToEnum(EStatusLancamento.Pendente)

        Catch ex As Exception
            ' The error is shown and raised again, so the caller does not go on with a made-up
            ' status.
            Procedures.TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Parses a form value as a whole number in invariant culture and returns it rewritten in
    ''' invariant digits. Leading or trailing spaces and a sign are accepted, so " 42" gives "42"
    ''' and "-7" gives "-7". Empty text, decimals such as "12.5", or values beyond the Long range
    ''' raise FormatException, which callers build SQL from and must expect.
    ''' </summary>
    Private Function CodigoNumerico(ByVal valor As String) As String
        Dim numero As Long
        If Not Long.TryParse(valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            Throw New FormatException("Valor numérico inválido.")
        End If
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function


#End Region

    ''' <summary>
    ''' Deletes the invoice's financial entries through FinanceiroNotaFiscalServico. It returns True
    ''' when the deletion succeeds and False when any exception occurs, after showing the message.
    ''' </summary>
    Private Function ExcluirFinanceiro() As Boolean

        Try

            ' The service is given the shared repository instance and the invoice code as shown in
            ' lbl_Cod.
            Dim financeiroServico As New FinanceiroNotaFiscalServico(RepositorioBaseEmpresarial.ObterInstancia, lbl_Cod.Text)
            financeiroServico.ExcluirLancamentosFinanceiro()
            Return True

        Catch ex As TituloBaixadoExcecao
            ' TituloBaixadoExcecao is handled first, so its message is shown with a fixed caption;
            ' any other exception goes to the general handler below.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Mivorio Empresarial")
            Return False
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, My.Application.Info.Title)
            ' For every other exception the status bar gets this fixed text as well as the message
            ' box.
            frm_Principal.st_Status.Text = "Titulo Já Baixado pelo Financeiro."
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Deletes the receivable payment tied to this invoice. Errors are only reported, so the caller
    ''' gets no result.
    ''' </summary>
    Private Sub ExcluirPagamento()

        Try
            ' The service is kept in the form field _lancamentoServico and replaced on each call.
            ' Convert.ToInt32 throws on non-numeric text, which goes to the handler below.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Faturamento, TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirPagamento()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
