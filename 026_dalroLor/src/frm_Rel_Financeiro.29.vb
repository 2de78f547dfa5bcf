' Fills the current user's rows in the predicted-versus-realized cash-flow temporary table and
' then shows the report. FluxoCaixaPrevistoRealizado first checks the date range and the code-list
' text boxes, using ListaCodigosValida for the lists. It then turns the filter boxes into SQL
' WHERE fragments and passes them to one repository insert method per source: payments, receipts,
' transfers, receivables, payables and optional projections. Every temporary row is keyed by
' CD_USUARIO, so each run deletes only this user's rows before inserting.
' ObterSaldoFluxoCaixaPosicoes and Relatorio run only if rows remain. The account-code box's
' handlers cover focus hints, lookup by key and per-key character conversion.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Negocios
Imports System.Text

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "Propriedades"

#End Region

#Region "Rotinas"

    Private Sub FluxoCaixaPrevistoRealizado()

        Try

            Dim sbTranferencias As New StringBuilder()


            ' Application.DoEvents after each status text lets the status bar repaint during the
            ' long chain of synchronous database calls below.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            If Not IsDate(txt_DtInicial.Text) Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)

            End If

            If Not IsDate(txt_DtFinal.Text) Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)

            End If

            ' CDate is reached only when both texts pass IsDate, so an empty or malformed date
            ' only gets its own error icon and never throws here.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then

                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

            ' Each box may hold several codes separated by semicolons. Empty boxes are skipped
            ' because an empty box means no filter on that column.
            For Each txtFiltro As System.Windows.Forms.TextBox In New System.Windows.Forms.TextBox() {ed_Empresa, ed_Filial, txt_Entidade, txt_Centro_Custo, txt_Carteira, txt_Conta_Corrente, txt_Carteira_Parcela}

                If Trim(txtFiltro.Text) <> "" AndAlso Not ListaCodigosValida(txtFiltro.Text) Then

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtFiltro, "Informe códigos numéricos separados por ponto e vírgula.", ErrorIconAlignment.MiddleLeft)

                End If

            Next

            ' Errors are only collected above. This single check stops the run before any
            ' temporary table is touched.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The balance rows are keyed by user, so clearing only CD_USUARIO's rows leaves other
            ' users' runs intact. Calcula_Saldo_Conta_Corrente receives the start date and the raw
            ' account-code text.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldo da Conta."
            Application.DoEvents()

            Funcoes.Calcula_Saldo_Conta_Corrente(CDate(txt_DtInicial.Text), "frm_Rel_Financeiro", txt_Conta_Corrente.Text, 1)

            Procedures.Loading_Inicia(False)

            Dim sWhere_Pagar_CP As String = String.Empty
            Dim sWhere_Receber_CR As String = String.Empty
            Dim sWhere_Pagar_CD As String = String.Empty
            Dim sWhere_Carteira_Parcela As String = String.Empty
            Dim sWhere_Situacao_Parcela As String = String.Empty
            Dim sFiltro_Conta_Corrente As String = String.Empty
            Dim sWhere_Conta_Corrente_DDA As String = String.Empty
            Dim sWhere_Conta_Corrente_FLUXO As String = String.Empty
            Dim sWhere_Conta_Corrente_Ordem_Compra As String = String.Empty
            Dim sWhere_Centro_Custo As String = String.Empty


            Dim nCont As Integer


            ' The seed conditions let every later clause be appended with a leading AND.
            ' sWhere_Pagar_CD also excludes rows whose X_BOLETO_AGRUPADO is not 0.
            sWhere_Pagar_CP = "(CD_LANCAMENTO > 0)"
            sWhere_Receber_CR = "(CD_LANCAMENTO > 0)"
            sbTranferencias.AppendLine("(CD_TRANSFERENCIA > 0)")
            sWhere_Pagar_CD = "(CD_LANCAMENTO > 0) And (X_BOLETO_AGRUPADO = 0)"

            sWhere_Situacao_Parcela = GeraFiltroSituacao(sWhere_Situacao_Parcela)

            ' Realized movements are filtered by their actual payment, receipt or transfer date.
            ' Dates are written as yyyy-MM-dd, so the SQL text does not depend on the client's
            ' regional date format. BETWEEN includes both ends.
            sWhere_Pagar_CP = sWhere_Pagar_CP & " AND (DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            sWhere_Receber_CR = sWhere_Receber_CR & " AND (DT_RECEBIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            sbTranferencias.AppendLine($" AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '{Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")}', 102))")

            ' Index 0 filters the open items by due date and index 1 by issue date. Any other
            ' index, such as -1 with nothing selected, adds no date clause to sWhere_Pagar_CD. The
            ' same index is also passed to the repository calls below.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0 'VENCIMENTO
                    sWhere_Pagar_CD += $" AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '{Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")}', 102))"
                Case 1 'EMISSÃO
                    sWhere_Pagar_CD += $" AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '{Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")}', 102))"
            End Select

            ' Each semicolon becomes an OR on the same column. For example, "1;3" yields " AND
            ' (CD_EMPRESA = 1 OR CD_EMPRESA = 3)", and the parentheses keep the ORs from escaping
            ' the AND chain.
            If Trim(ed_Empresa.Text) <> "" Then

                sWhere_Pagar_CP = sWhere_Pagar_CP & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                sWhere_Receber_CR = sWhere_Receber_CR & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                sbTranferencias.AppendLine($" AND (CD_EMPRESA = {Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ")})")
                sWhere_Pagar_CD += $" AND (CD_EMPRESA = {Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ")})"

            End If

            If Trim(ed_Filial.Text) <> "" Then

                sWhere_Pagar_CP = sWhere_Pagar_CP & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                sWhere_Receber_CR = sWhere_Receber_CR & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                sbTranferencias.AppendLine($" AND (CD_FILIAL = {Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ")})")
                sWhere_Pagar_CD += $" AND (CD_FILIAL = {Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ")})"

            End If

            If Trim(txt_Entidade.Text) <> "" Then

                ' The same entity codes map to a different column per source: CD_FORNECEDOR for
                ' payments, CD_CLIENTE for receipts and CD_ENTIDADE for transfers. sWhere_Pagar_CD
                ' uses CD_CLIENTE, which later calls rewrite by text replacement.
                sWhere_Pagar_CP = sWhere_Pagar_CP & " AND (CD_FORNECEDOR = " & Replace(txt_Entidade.Text, ";", " OR CD_FORNECEDOR = ") & ")"
                sWhere_Receber_CR = sWhere_Receber_CR & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
                sbTranferencias.AppendLine($" AND (CD_ENTIDADE = {Replace(txt_Entidade.Text, ";", " OR CD_ENTIDADE = ")})")
                sWhere_Pagar_CD += $" AND (CD_CLIENTE = {Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ")})"

            End If

            If Trim(txt_Centro_Custo.Text) <> "" Then

                ' Cost center goes directly only into the CP and CD filters. Receipts and
                ' transfers get it through sWhere_Centro_Custo, which is appended at their calls.
                sWhere_Pagar_CP = sWhere_Pagar_CP & " AND (CD_CENTRO_CUSTO = " & Replace(txt_Centro_Custo.Text, ";", " OR CD_CENTRO_CUSTO = ") & ")"
                sWhere_Pagar_CD = sWhere_Pagar_CD & " AND (CD_CENTRO_CUSTO = " & Replace(txt_Centro_Custo.Text, ";", " OR CD_CENTRO_CUSTO = ") & ")"
                sWhere_Centro_Custo = sWhere_Centro_Custo & " AND (CD_CENTRO_CUSTO = " & Replace(txt_Centro_Custo.Text, ";", " OR CD_CENTRO_CUSTO = ") & ")"

            End If

            ' The wallet filter is not applied to transfers.
            If Trim(txt_Carteira.Text) <> "" Then

                sWhere_Pagar_CP = sWhere_Pagar_CP & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                sWhere_Receber_CR = sWhere_Receber_CR & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                sWhere_Pagar_CD += $" AND (CD_CARTEIRA = {Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ")})"

            End If

            ' The due-date collection option index is kept for the receivables insert and is
            ' checked again before SP_VENCIMENTO_COBRANCA.
            nCont = cmb_Vencimento_Cobranca.SelectedIndex
            Dim sWhere_ContaCorrenteEntrada As String = String.Empty
            Dim sWhere_ContaCorrenteSaida As String = String.Empty

            ' One account list is rendered in several shapes. The first is an OR chain for CP and
            ' CR. The second uses separate entry and exit columns for transfers. The third is an
            ' IN list: "10;12" becomes "IN( 10,12 )", matched against CD_CONTA_CORRENTE or
            ' CD_CONTA_CORRENTE_DDA depending on the source.
            If Trim(txt_Conta_Corrente.Text) <> "" Then

                sWhere_Pagar_CP = sWhere_Pagar_CP & " And (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " Or CD_CONTA_CORRENTE = ") & ")"
                sWhere_Receber_CR = sWhere_Receber_CR & " And (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " Or CD_CONTA_CORRENTE = ") & ")"
                sWhere_ContaCorrenteEntrada = $" And (CD_CONTA_CORRENTE_ENTRADA = {Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE_ENTRADA = ")})"
                sWhere_ContaCorrenteSaida = $" And (CD_CONTA_CORRENTE_SAIDA = {Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE_SAIDA = ")})"
                Dim _selecaoContas = Replace(txt_Conta_Corrente.Text, ";", ",")
                sFiltro_Conta_Corrente = $" AND CD_CONTA_CORRENTE IN( {_selecaoContas} ) "
                sWhere_Conta_Corrente_DDA = $" AND CD_CONTA_CORRENTE_DDA IN( {_selecaoContas} ) "
                sWhere_Conta_Corrente_FLUXO = $" And (CD_CONTA_CORRENTE_DDA IN( {_selecaoContas} ) Or CD_CONTA_CORRENTE_FLUXO IN( {_selecaoContas} ) ) "


                sWhere_Conta_Corrente_Ordem_Compra = $" AND CD_CONTA_CORRENTE_DDA IN( {_selecaoContas} ) "
            End If

            ' The installment-wallet clause is kept separately for the payables calls and is also
            ' appended to the situation filter used by the receivables calls.
            If Trim(txt_Carteira_Parcela.Text) <> "" Then

                sWhere_Carteira_Parcela = $" And (CD_CARTEIRA_PARCELA = {Replace(txt_Carteira_Parcela.Text, ";", " Or CD_CARTEIRA_PARCELA = ")})"
                sWhere_Situacao_Parcela = sWhere_Situacao_Parcela & $" And (CD_CARTEIRA_PARCELA = {Replace(txt_Carteira_Parcela.Text, ";", " Or CD_CARTEIRA_PARCELA = ")})"

            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Both result tables are cleared for this user before any insert, so the inserts below
            ' add to an empty per-user set and a rerun never duplicates rows.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO_REALIZADO WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_SALDOS_CONTAS_CORRENTES WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")


            frm_Principal.st_Status.Text = "Aguarde... Gerando Pagamentos - CP."
            Application.DoEvents()

            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoPagamentosCP(sWhere_Pagar_CP, sWhere_Carteira_Parcela)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Pagamentos - CD."
            Application.DoEvents()

            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoPagamentosCD(sWhere_Pagar_CP)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Recebimentos - CR."
            Application.DoEvents()

            ' Receipt filters get the cost-center clause appended here, because sWhere_Receber_CR
            ' itself never received it.
            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoRecebimentosCR(sWhere_Receber_CR & sWhere_Centro_Custo, sWhere_Situacao_Parcela)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Recebimentos - CD."
            Application.DoEvents()

            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoRecebimentosCD(sWhere_Receber_CR & sWhere_Centro_Custo)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Transferências Entradas - TRF."
            Application.DoEvents()

            ' Entry and exit transfers share one date, company, branch and entity filter. They
            ' differ only in which account column, CD_CONTA_CORRENTE_ENTRADA or
            ' CD_CONTA_CORRENTE_SAIDA, the account clause tests.
            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoTransferenciasEntradasTRF(sbTranferencias.ToString() & sWhere_Centro_Custo, sWhere_ContaCorrenteEntrada, 1)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Transferências Saídas - TRF."
            Application.DoEvents()

            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoTransferenciasSaidasTRF(sbTranferencias.ToString() & sWhere_Centro_Custo, sWhere_ContaCorrenteSaida, 1)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Do Contas a Receber."
            Application.DoEvents()

            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoContasReceberCR($"{sWhere_Pagar_CD} {sFiltro_Conta_Corrente} {sWhere_Situacao_Parcela}", nCont, cmb_Data_Filtrar.SelectedIndex)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções a Receber."
            Application.DoEvents()
            ' The open-item filter is parenthesized and its CD_CLIENTE is renamed to CD_ENTIDADE.
            ' DT_PAGAMENTO IS NULL limits the projections to rows with no payment date.
            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesReceberCRP($"({Replace(sWhere_Pagar_CD, "CD_CLIENTE", "CD_ENTIDADE")}) AND (DT_PAGAMENTO IS NULL){sWhere_Conta_Corrente_DDA}", cmb_Data_Filtrar.SelectedIndex)

            ' Order, cheque and purchase-order projections are optional. Each is inserted only
            ' when its combo is at index 1.
            If cmb_Pedidos_Previsao_Fluxo.SelectedIndex = 1 Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Pedidos."
                Application.DoEvents()
                _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesPedidosPED(Replace(sWhere_Pagar_CD, "CD_CLIENTE", "CD_ENTIDADE"), cmb_Data_Filtrar.SelectedIndex)

            End If

            If cmb_Cheques_AReceber_Previsao_Fluxo.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "aguarde... gerando dados das projeções de cheques a receber."
                Application.DoEvents()

                _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesChequesReceberCHQ($"({sWhere_Pagar_CD}) {sFiltro_Conta_Corrente}", cmb_Data_Filtrar.SelectedIndex)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
            Application.DoEvents()

            ' For payables the entity column is CD_FORNECEDOR, and the installment-wallet clause
            ' is added inside the parentheses.
            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoContasPagarCP($"({sWhere_Pagar_CD.Replace("CD_CLIENTE", "CD_FORNECEDOR")} {sWhere_Carteira_Parcela})", cmb_Data_Filtrar.SelectedIndex)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções a Pagar."
            Application.DoEvents()

            ' Besides having no payment date, projections to pay are kept only where X_GEROU_CP is
            ' 0.
            _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesPagarCPP($"({sWhere_Pagar_CD.Replace("CD_CLIENTE", "CD_ENTIDADE")}) AND (DT_PAGAMENTO IS NULL) AND (X_GEROU_CP = 0) {sWhere_Conta_Corrente_DDA}", cmb_Data_Filtrar.SelectedIndex)

            If cmb_Cheques_Emitidos_Previsao_Fluxo.SelectedIndex = 1 Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Cheques Emitidos em Aberto."
                Application.DoEvents()
                Dim whereCheque = $"({sWhere_Pagar_CD}) {sFiltro_Conta_Corrente}"
                _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesChequesAbertosCHE(whereCheque, cmb_Data_Filtrar.SelectedIndex)

            End If

            If cmb_Buscar_Ordem_Compra.SelectedIndex = 1 Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Ordem de Compra em Aberto."
                Application.DoEvents()

                _financeiroRelatoriosRepositorio.InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesOrdemCompraORC($"{sWhere_Pagar_CD.Replace("CD_CLIENTE", "CD_ENTIDADE")} {sWhere_Conta_Corrente_Ordem_Compra}", cmb_Data_Filtrar.SelectedIndex)

            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Dias Cobrança."
            Application.DoEvents()

            Dim sDias_Cobranca As String
            ' The count comes back as a string. Anything non-numeric, such as an empty result, is
            ' turned into 0 so that CDbl below cannot fail.
            sDias_Cobranca = Funcoes.Busca_Count("TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO_REALIZADO", "NR_DIAS_ADICIONADOS > 0 AND CD_USUARIO = " & Variaveis.Codigo_Usuario)

            If Not IsNumeric(sDias_Cobranca) Then

                sDias_Cobranca = 0

            End If

            ' The stored procedure runs when the collection option is not at index 0, or when any
            ' inserted row already has added days. With index 0 and a count of 0, it is skipped.
            If cmb_Vencimento_Cobranca.SelectedIndex <> 0 Or CDbl(sDias_Cobranca) > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Calculdando Vencimento Cobrança."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute($"SP_VENCIMENTO_COBRANCA {Variaveis.Codigo_Usuario}")

            End If

            sWhere_Pagar_CP = String.Empty
            sWhere_Receber_CR = String.Empty
            sbTranferencias = Nothing
            sWhere_Pagar_CD = String.Empty

            Procedures.Loading_Fim(False)

            ' When no rows were produced, the method returns without a report or message, and the
            ' status bar keeps its last progress text.
            If Funcoes.Busca_RecordCount("TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO_REALIZADO", $"CD_USUARIO = {Variaveis.Codigo_Usuario}") = False Then

                Exit Sub

            End If

            ' At index 1 the search form is shown first. After that call returns, this user's rows
            ' with X_VISUALIZA_FLUXO = 0 are deleted, so the report works only on the rows left.
            If cmb_Filtro_Fluxo_Caixa_Previsto.SelectedIndex = 1 Then

                Procedures.Centra_Pesquisa(frm_Pesq_Rel_Financeiro_Fluxo_Caixa, "", False, False)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Fluxo de Caixa."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute($"DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO_REALIZADO WHERE X_VISUALIZA_FLUXO = 0 AND CD_USUARIO = {Variaveis.Codigo_Usuario}")

            End If

            ' Balances are obtained after the row set is final and before Relatorio builds the
            ' report from it.
            ObterSaldoFluxoCaixaPosicoes()

            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Any failure in the chain goes to Trata_Erros with the message and this method's
            ' name. Rows already inserted stay in the temporary tables until the next run clears
            ' them.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only if every semicolon-separated piece parses as a Long. For example, "1;;2"
    ''' or a trailing ";" gives an empty piece and returns False. Surrounding spaces and a leading
    ''' sign are accepted by Long.TryParse's default style.
    ''' </summary>
    Private Function ListaCodigosValida(ByVal sTexto As String) As Boolean

        For Each sCodigo As String In sTexto.Split(";"c)

            Dim nCodigo As Long
            If Not Long.TryParse(sCodigo, nCodigo) Then Return False

        Next

        Return True

    End Function

    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus

        Procedures.ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus

        Procedures.SemFocus(Me, txt_Conta_Corrente, 1)

    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same lookup as the account
    ''' button by calling its click handler directly.
    ''' </summary>
    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Conta_Corrente_Click(sender, e)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress

        ' Each typed character is replaced by the character whose code Funcoes.Numeros returns for
        ' it.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

#End Region

End Class
