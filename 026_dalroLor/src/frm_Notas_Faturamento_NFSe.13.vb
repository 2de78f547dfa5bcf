' Applies a customer's open advance balance to the receivable installments of the current invoice,
' and creates, recalculates and deletes the invoice's payment entries. The advance routine reads
' totals through ADODB recordsets on ConexaoBd.CnBanco and asks the user before using the balance.
' It then writes a pair of rows for each installment it covers: one in the receivable-settlement
' table and one in the advances table. The payment routines share the _lancamentoServico field:
' GerarParcelasAutomaticamente and ExcluirPagamento create it for the invoice code in txt_Codigo,
' and GerarPagamento only uses the instance already stored there, so one of them must run first.
' Each routine reports failures through Trata_Erros with its own method name instead of
' rethrowing.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Cryptography
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Patrimonial
Imports E = Mivorio.Empresarial.Entities.Faturamento
Imports System.Data.SqlTypes
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Bibliotecas
Imports calviFen.DeclaracaoImportacao
Imports Mivorio.Empresarial.Negocios.Excecoes
Imports System.Media
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Negocios.ProcessosSefaz
Imports Mivorio.Empresarial.Repositorio.Comum
Imports Mivorio.Empresarial.TalsaRo.OperacoesServicos
Imports Mivorio.Empresarial.TalsaRo.OperacoesServicos.DadosVo
Imports Mivorio.Empresarial.Entities.Produtos
Imports Mivorio.Empresarial.Negocios.Utilitarios
Imports nMivorio.TabOrder
Imports Mivorio.FormBase
Imports System.Management
Imports Type = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento
Imports Processo = Mivorio.Empresarial.Entities.ProcessosSefaz.Enumeradores.Processo
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.Entities.Veiculos
Imports Mivorio.Empresarial.Repositorio.Veiculos
Imports NFe = Mivorio.Empresarial.TalsaRo.OperacoesServicos.DadosVo.NotaFiscal
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports calviFen.IntegracaoContabil
Imports nMivorio.ServicosBancarios.Entities.Requests
Imports nMivorio.ServicosBancarios
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.Entities.FiscalLivros
Imports Mivorio.Empresarial.Repositorio.FiscalLivros
Imports Mivorio.Empresarial.Repositorio.Seguranca
Imports Mivorio.Empresarial.IntegracaoApiPE.DadosMinimosVo

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Propriedades"

#End Region

#Region "Procedimentos Contas a Receber Lançamentos"
    ''' <summary>
    ''' Works out the customer's advance balance as total entries minus total exits in
    ''' TBL_ENTIDADES_ADIANTAMENTOS. If the balance is positive and Variaveis.X_Permitir_Baixar_Adto
    ''' allows it, offers to settle the installments of the receivable linked to this invoice
    ''' through lbl_Cod. Each settled amount is written as a payment in
    ''' TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS and as an exit (VL_SAIDA) in the advances table, so
    ''' the next balance calculation already counts it as consumed.
    ''' </summary>
    Private Sub Documento_Baixa_Adiantamento()

        Try

            ' These amounts are held as strings and converted with CDbl and implicit conversions,
            ' so they start at 0 rather than empty to keep the first CDbl from failing.
            Dim strTotalBaixas As String = 0
            Dim strTotalEntradas As String = 0
            Dim StrSaldoAdiantamento As String = 0
            Dim strValorBaixa As String = 0
            Dim strValorPagamento As String = 0
            Dim StrConta_Corrente As String = ""

            ' Setting the status text and calling DoEvents lets the main window repaint before the
            ' blocking queries run.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando se o Cliente Atual tem Adiantamentos."
            Application.DoEvents()


            Dim RdAdiantamentos As New ADODB.Recordset


            Dim RdTitulos1 As New ADODB.Recordset
            Dim strSql As String = ""

            With RdAdiantamentos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3 'ADODB.CursorLocationEnum.adUseClient

                ' When advances are not shown across branches, the query also filters on the
                ' current branch; otherwise every branch of the company counts toward the balance.
                ' The HAVING clause keeps only groups for the customer in txt_Cliente that are
                ' flagged as customer advances (X_ADTO_CLIENTE = 1).
                If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                    strSql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & Val(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1 "
                Else
                    strSql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & Val(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1 "
                End If

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RdAdiantamentos, strSql)

                strSql = String.Empty
                ' Each row covers one current account, and the rows of all accounts are added. The
                ' second query below is read the same way.
                If .RecordCount > 0 Then
                    Do While .EOF = False
                        strTotalBaixas = CDbl(strTotalBaixas) + CDbl(.Fields("VL_SAIDA").Value)
                        .MoveNext()
                    Loop
                End If
                ' The same recordset object is reopened with the second query, so it has to be
                ' closed first.
                If .State = 1 Then .Close()

                ' Uses the same grouping and filters as the exit query, so both totals cover the
                ' same branches and accounts.
                If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                    strSql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & Val(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1"
                Else
                    strSql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & Val(txt_Cliente.Text) & " AND X_ADTO_CLIENTE = 1"
                End If

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RdAdiantamentos, strSql)

                strSql = String.Empty
                If .RecordCount > 0 Then
                    Do While .EOF = False
                        strTotalEntradas = CDbl(strTotalEntradas) + CDbl(.Fields("VL_ENTRADA").Value)
                        .MoveNext()
                    Loop
                    ' Rewinds to the first row because the current account read later, after the
                    ' user accepts, comes from the row under the cursor; after the loop the cursor
                    ' sits at EOF. That one row's account is used for every row inserted below.
                    .MoveFirst()
                End If
            End With

            ' Example: entries totalling 500 and exits totalling 350 give a balance of 150.
            StrSaldoAdiantamento = strTotalEntradas - strTotalBaixas

            ' "Standard" formats with thousands separators and two decimals. The IsNumeric check
            ' that follows falls back to 0 if the formatted text cannot be read back as a number.
            StrSaldoAdiantamento = Format(StrSaldoAdiantamento, "Standard")

            If IsNumeric(StrSaldoAdiantamento) = False Then StrSaldoAdiantamento = "0"

            ' The block runs only for a positive balance when the setting allows consuming
            ' advances; a zero or negative balance leaves the invoice untouched.
            If StrSaldoAdiantamento <> 0 AndAlso StrSaldoAdiantamento > 0 AndAlso Variaveis.X_Permitir_Baixar_Adto = True Then

                My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento CR."
                Application.DoEvents()

                ' Looks up the receivable entry for this invoice. If none exists, the result is
                ' not numeric and nothing is settled.
                Dim strCodigo_Adiantamento As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_NOTA_FATURAMENTO = " & Val(lbl_Cod.Text), "", "")

                If IsNumeric(strCodigo_Adiantamento) = True Then

                    ' The default button is No, so pressing Enter declines using the advance.
                    If MsgBox("Atenção! O Cliente Atual Possui Adiantamento em Aberto." & vbNewLine & "Saldo de Adiantamentos em Aberto: " & StrSaldoAdiantamento & vbNewLine & "Deseja usar o Saldo de Adiantamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        StrConta_Corrente = RdAdiantamentos.Fields("CD_CONTA_CORRENTE_SAIDA").Value

                        Dim StrParcelas As String = ""
                        Dim strHistorico As String = ""

                        My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                        Application.DoEvents()

                        With RdTitulos1
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = 3 'ADODB.CursorLocationEnum.adUseClient

                            ' Installments are processed in the order the recordset returns them,
                            ' and the balance is applied in that same order.
                            strSql = "SELECT NR_PARCELA, VL_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = " & strCodigo_Adiantamento

                            Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RdTitulos1, strSql)

                            strSql = String.Empty
                            If .RecordCount > 0 Then

                                ' StrParcelas receives the value returned by Busca_Conta_Contabil,
                                ' which is written to CD_CONTA_CONTABIL in each settlement row. A
                                ' non-numeric value skips straight to the refusal message below.
                                StrParcelas = Busca_Conta_Contabil()

                                If IsNumeric(StrParcelas) Then
                                    ' The whole available balance is the amount to spread over the
                                    ' installments; it shrinks as each one is settled.
                                    strValorBaixa = CDbl(StrSaldoAdiantamento)

                                    Dim oDs As New DataSet
                                    ' The history code comes from the branch configuration. If it
                                    ' is missing, the user is warned but processing continues with
                                    ' a fallback.
                                    oDs = Funcoes.Get_Configuracoes_Filial()
                                    If oDs.Tables.Count > 0 AndAlso oDs.Tables(0).Rows.Count > 0 Then
                                        If IsNumeric(oDs.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString) Then
                                            strHistorico = oDs.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString
                                        End If
                                    End If

                                    If Not IsNumeric(strHistorico) Then 'Não Configurado na Filiais
                                        MsgBox("Histórico de Adiantamentos não Configurado!" & vbNewLine & "Verifique o Cadastro de Filiais." & vbNewLine & "[Menu / Gerenciador Empresa / Cadastro de Filiais].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                                        Application.DoEvents()
                                        ' Fallback that takes a CD_HISTORICO value from
                                        ' TBL_CONTABIL_HISTORICO matching CD_HISTORICO > 0, so the
                                        ' inserts still get a numeric history code.
                                        strHistorico = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")
                                    End If

                                    ' Walks the installments while balance remains. Example: with
                                    ' a balance of 150 and two installments of 100, the first
                                    ' check (150 > 100) pays 100 and leaves 50. On the second, 50
                                    ' is not greater than 100, so 50 is paid, the balance reaches
                                    ' 0 and the loop ends.
                                    While RdTitulos1.EOF = False AndAlso strValorBaixa > 0

                                        My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título/Adiantamento."
                                        Application.DoEvents()

                                        ' When the remaining balance exceeds the installment, the
                                        ' full installment is paid and the rest carries over to
                                        ' the next one.
                                        If strValorBaixa > CDbl(RdTitulos1.Fields("VL_PARCELA").Value) Then 'O Recebimento é Maior Que a Parcela.
                                            strValorPagamento = RdTitulos1.Fields("VL_PARCELA").Value

                                            ' CDbl output takes the current culture's decimal
                                            ' separator when turned into text, so commas are
                                            ' replaced by dots for the SQL literal. The issue date
                                            ' in txt_DtEmissao becomes the payment date.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(    CD_LANCAMENTO,             NR_PARCELA,                                  CD_ITEM, CD_EMPRESA,             CD_HISTORICO,          CD_CONTA_CORRENTE,      CD_MOEDA, CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO,                                                                         DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO)" & vbNewLine & "VALUES                                                (" & strCodigo_Adiantamento & ", " & RdTitulos1.Fields("NR_PARCELA").Value & ", 1,   " & Variaveis.Codigo_Empresa & ", " & strHistorico & ", " & StrConta_Corrente & ", 1,    " & StrParcelas & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), GETDATE(),   GETDATE(),  " & Replace(CDbl(strValorPagamento), ",", ".") & ")")

                                            My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                            Application.DoEvents()

                                            ' The matching exit row records the consumed amount
                                            ' with the same current account as both entry and
                                            ' exit. It references the receivable in CD_LCTO_CR and
                                            ' puts the invoice number from ed_Documento in
                                            ' DS_REFERENTE, with single quotes doubled for SQL.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    CD_ENTIDADE,             CD_ITEM, NR_PARCELA,                                     CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA,             CD_FILIAL,             VL_SAIDA,                                  DT_LANCAMENTO,                                                                            CD_LCTO_CR,             DS_REFERENTE,                                          X_ADTO_CLIENTE)" & "VALUES                                     (" & Val(txt_Cliente.Text) & ", 1 ,  " & RdTitulos1.Fields("NR_PARCELA").Value & "," & StrConta_Corrente & ", " & StrConta_Corrente & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CDbl(strValorPagamento), ",", ".") & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " & strCodigo_Adiantamento & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(ed_Documento.Text, "'", "''") & "', 1)")

                                        Else ' Parcela e Total do Adiantamento
                                            ' When the balance is equal to or smaller than the
                                            ' installment, only what remains is paid. This settles
                                            ' the installment partially or exactly and brings the
                                            ' balance to zero.
                                            strValorPagamento = CDbl(strValorBaixa)

                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(    CD_LANCAMENTO,             NR_PARCELA,                                  CD_ITEM, CD_EMPRESA,             CD_HISTORICO,          CD_CONTA_CORRENTE,      CD_MOEDA, CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO,                                                                         DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO)" & vbNewLine & "VALUES                                                (" & strCodigo_Adiantamento & ", " & RdTitulos1.Fields("NR_PARCELA").Value & ", 1,   " & Variaveis.Codigo_Empresa & ", " & strHistorico & ", " & StrConta_Corrente & ", 1,    " & StrParcelas & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), GETDATE(),   GETDATE(),  " & Replace(CDbl(strValorPagamento), ",", ".") & ")")

                                            My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                            Application.DoEvents()

                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    CD_ENTIDADE,             CD_ITEM, NR_PARCELA,                                     CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA,             CD_FILIAL,             VL_SAIDA,                                  DT_LANCAMENTO,                                                                            CD_LCTO_CR,             DS_REFERENTE,                                          X_ADTO_CLIENTE)" & "VALUES                                     (" & Val(txt_Cliente.Text) & ", 1,   " & RdTitulos1.Fields("NR_PARCELA").Value & "," & StrConta_Corrente & ", " & StrConta_Corrente & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CDbl(strValorPagamento), ",", ".") & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), " & strCodigo_Adiantamento & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(ed_Documento.Text, "'", "''") & "', 1)")

                                        End If

                                        ' This subtraction ends the loop once the balance is used
                                        ' up, even if installments remain.
                                        strValorBaixa = CDbl(strValorBaixa) - CDbl(strValorPagamento)
                                        RdTitulos1.MoveNext()
                                    End While

                                Else
                                    MsgBox("Saldo de Adiantamento não pode ser Utilizado!" & vbNewLine & "Entidade não Possui Nenhuma Conta Contábil Vinculada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                End If

                            End If

                            If RdTitulos1.State = 1 Then RdTitulos1.Close()
                        End With

                        RdTitulos1 = Nothing

                    End If

                End If

            End If

            If RdAdiantamentos.State = 1 Then RdAdiantamentos.Close()
            RdAdiantamentos = Nothing

        Catch ex As Exception
            ' Any failure, such as CDate rejecting txt_DtEmissao or an insert failing, is reported
            ' together with this method's name.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Processos de Pagamento"
    ''' <summary>
    ''' Builds a new payment service for this invoice as a receivable, generates its payment and
    ''' then its installments; faturando is passed to the payment step. If the minimum installment
    ''' value is violated, the payments already stored for the invoice are removed so no partial set
    ''' remains, and then the error is shown.
    ''' </summary>
    Private Sub GerarParcelasAutomaticamente(Optional faturando As Boolean = False)
        Dim nota As Mivorio.Empresarial.BD.Tabelas.NotaFiscal

        Try
            ' Convert.ToInt32 throws on non-numeric txt_Codigo, which lands in the generic Catch.
            ' The new instance replaces the shared field that GerarPagamento uses later.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.NotaFiscal, Type.Receber, Convert.ToInt32(txt_Codigo.Text))
            ' The payment must exist before installments are generated from it.
            _lancamentoServico.GerarPagamentoAutomaticamente(faturando)
            _lancamentoServico.GerarParcelasAutomaticamente()

        Catch exc As ValorMinimoPermitidoParcelaExcecao
            ' The invoice is looked up again by the code text, and removal is skipped if it is not
            ' found.
            nota = _faturamentoServicoBusca.ObterNotaFiscal(txt_Codigo.Text)
            If (nota IsNot Nothing) Then _faturamentoRepositorio.RemoverPagamentos(OrigemPagamento.NotaFiscal, nota.Codigo)

            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Regenerates the payment through the service instance already stored in _lancamentoServico,
    ''' unless the configuration check below says to skip.
    ''' </summary>
    Private Sub GerarPagamento()
        Try
            Dim configuracoesFinanceiro = _financeiroRepositorio.ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            Dim verificarParcelas = _financeiroRepositorio.ObterFormaPagamento(txt_FrPagto.Text).VerificarParcelas

            ' Skips when the financial configuration's CodigoMetodoRecalculoParcelas is 2 and the
            ' payment form in txt_FrPagto does not require checking installments; any other
            ' combination proceeds.
            If configuracoesFinanceiro.CodigoMetodoRecalculoParcelas = 2 AndAlso verificarParcelas = False Then
                Exit Sub
            End If

            ' Relies on _lancamentoServico having been created earlier by
            ' GerarParcelasAutomaticamente or ExcluirPagamento. If it was not, the resulting
            ' exception is reported by the Catch.
            _lancamentoServico.GerarPagamento()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Creates a fresh service for the invoice code and deletes its payment. The new instance stays
    ''' in _lancamentoServico for later GerarPagamento calls.
    ''' </summary>
    Private Sub ExcluirPagamento()
        Try
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.NotaFiscal, Type.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirPagamento()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region
End Class
