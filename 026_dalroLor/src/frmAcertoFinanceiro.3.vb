' Handles the titles tab and the settlement steps of a financial settlement form, sharing state
' through the form's controls: `lbl_Cod.Text` holds the settlement code, `txtFilial`,
' `txtEntidade` and `txtDataRecebimento` give branch, entity and payment date, and `operacaoAtual`
' picks the receivable or payable tables and columns. Titles are settled by `BaixarTitulos`, which
' writes one settlement row per title, links it to the settlement through
' `GerarVinculoBaixaTitulos`, and then triggers accounting, advance and cost-split steps. Cheques
' are written off by `BaixarResgateCheques`, and advances are recorded by
' `GerarBaixasAdiantamento`. The two query builders return the SQL that loads the titles linked to
' the current settlement.
Imports ADODB
Imports System.Linq
Imports System.Text
Imports Mivorio.Empresarial.Mensagens
Imports Mivorio.Empresarial.Dominio.Conversores
Imports Mivorio.Empresarial.Dominio.Entidades.AcertoFinanceiro
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frmAcertoFinanceiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the selected titles from the current settlement after confirmation, then reloads the
    ''' grid and totals and recomputes the button state, in that order.
    ''' </summary>
    Private Sub ExcluirTitulo()

        Dim linha As DataGridViewRow

        If dgvTitulos.SelectedRows.Count > 0 Then
            ' The prompt switches to the plural when more than one row is selected; DefaultButton2
            ' makes No the default answer, so pressing Enter does not delete.
            If MsgBox(IIf(dgvTitulos.SelectedRows.Count = 1, "Confirma Exclusão do Título?", "Confirma Exclusão dos Títulos?"), _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                      My.Application.Info.Title) = MsgBoxResult.Yes Then

                For Each linha In dgvTitulos.SelectedRows
                    ' Each selected row is deleted by its own call, and the filter pairs the row's
                    ' parcel id with the settlement code. Only this settlement's link to the
                    ' parcel is removed, not the parcel's links elsewhere.
                    Procedures.Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS", String.Format("CD_ID_PARCELA = {0} AND CD_ACERTO_FINANCEIRO = {1}", linha.Cells("_CD_ID_PARCELA").Value, lbl_Cod.Text))
                Next

                ' The grid and totals are reloaded once, after all deletes, so both reflect every
                ' removed row.
                Procedures.Loading_Inicia(False)

                CarregarGridTitulos()
                CarregarTotais()

                Procedures.Loading_Fim(False)

                ' Reloading the grid changes the selection, so the edit and delete buttons are
                ' recomputed afterwards.
                ControlarBotoesAbaTitulos()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Editing needs exactly one selected row, while deleting accepts several; for example, three
    ''' selected rows while editing enable Delete but not Edit. Outside edit mode, or with nothing
    ''' selected, both buttons are disabled.
    ''' </summary>
    Private Sub ControlarBotoesAbaTitulos()

        If IsEditandoRegistro() = True AndAlso dgvTitulos.SelectedRows.Count > 0 Then

            'SE FOR SOMENTE UM REGISTRO HABILITA TODOS OS BOTÕES
            If (dgvTitulos.SelectedRows.Count = 1) Then
                btnEditarTitulo.Enabled = True
                btnExcluirTitulo.Enabled = True
            Else
                btnEditarTitulo.Enabled = False
                btnExcluirTitulo.Enabled = True
            End If
        Else
            btnEditarTitulo.Enabled = False
            btnExcluirTitulo.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Inserts the row tying a settlement item to this settlement, keyed by settlement code, item
    ''' number, lancamento and parcel. These are the same four keys that
    ''' AtualizarVinculoBaixaTitulosReceber uses to find the row later. The values go into the SQL
    ''' text as they are, so `lbl_Cod.Text` must hold the numeric settlement code.
    ''' </summary>
    Private Sub GerarVinculoBaixaTitulos(ByVal BaixaTitulo As TituloBaixa, ByVal CodigoItemBaixa As Integer)

        Dim sql As New StringBuilder

        sql.Append("INSERT INTO DBO.TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_BAIXA (CD_ACERTO_FINANCEIRO, CD_ITEM_BAIXA    , CD_LANCAMENTO                 , NR_PARCELA ) ")
        sql.Append(String.Format("                                                       VALUES ({0}   , {1}, {2}, {3} ) ", lbl_Cod.Text, CodigoItemBaixa, BaixaTitulo.CodigoLancamento, BaixaTitulo.NumeroParcela))

        ConexaoBd.CnBanco.Execute(sql.ToString)

    End Sub

    ''' <summary>
    ''' For each title, computes the next item number, writes the settlement row through an ADO
    ''' recordset, links it to this settlement, and then runs the follow-up steps with that same
    ''' item number.
    ''' </summary>
    Private Sub BaixarTitulos(ByVal TitulosReceberBaixas As IEnumerable(Of TituloBaixa))

        Dim rst As Recordset
        Dim sql As String
        Dim CodigoItemBaixa As Integer
        Dim DataHoraBaixa As Date
        Dim NomeTabela As String

        ' The cost-regime setting and the default currency are each read once per call, from the
        ' branch in `txtFilial` and the current company, before the loop starts.
        Dim Modenizar As Integer
        Dim MoedaPadrao As Integer

        Dim GerarOcorrencia As Boolean

        'VERIFICAR SE DEVE GERRA OCORRÊNCIA PARA BOLETOS
        GerarOcorrencia = IsGerarOcorrenciaBaixaTitulosRemessaGerada(TitulosReceberBaixas)

        ' Receivable and payable settlements live in separate tables with the same key columns, so
        ' one name chosen here drives both the item-number query and the insert.
        NomeTabela = IIf((operacaoAtual = TipoOperacao.Recebimento), "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS")

        'VERIFICA SE A EMPRESA ADOTA REGIME DE APURAÇÃO DE CUSTOS
        Modenizar = Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT NR_REGIME_APURACAO_CUSTOS FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", Funcoes.ToInteger(txtFilial.Text, 0), Variaveis.Codigo_Empresa), 0, False)

        'BUSCA MOEDA PADRÃO PARA BAIXAS
        MoedaPadrao = Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT CD_MOEDA_PADRAO{0} FROM DBO.TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {1} AND CD_EMPRESA = {2}",
                                                                               IIf((operacaoAtual = TipoOperacao.Recebimento), "", "_CP"),
                                                                               Funcoes.ToInteger(txtFilial.Text, 0), Variaveis.Codigo_Empresa), 0, False)

        For Each BaixaTitulo As TituloBaixa In TitulosReceberBaixas

            ' The next item number is the highest existing CD_ITEM for this lancamento and parcel,
            ' plus one. With items 1 and 2 present this gives 3, and with none COALESCE gives 0 +
            ' 1 = 1. Each insert finishes before the next iteration's query, so two entries for
            ' the same parcel in one batch get successive numbers.
            CodigoItemBaixa = Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT COALESCE(MAX(CD_ITEM), 0) + 1 FROM {0} WHERE CD_LANCAMENTO = {1} AND NR_PARCELA = {2}", NomeTabela, BaixaTitulo.CodigoLancamento, BaixaTitulo.NumeroParcela), 1, False)

            ' Server time is read per title and stored as DT_ATUALIZACAO.
            DataHoraBaixa = Funcoes.Busca_DataHora_Servidor(4)

            ' A title gets the occurrence flag only when the batch-level check passes and its own
            ' convenio also qualifies.
            Dim GerarOcorrenciaTitulo = (GerarOcorrencia AndAlso IsGerarOcorrenciaBaixa(BaixaTitulo.CodigoConvenio))

            'TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS --> PARA CONTAS A RECEBER
            'TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS   --> PARA CONTAS A PAGAR

            sql = String.Format("SELECT * FROM {0} WHERE CD_LANCAMENTO = 0", NomeTabela)

            ' The query only opens the table's columns as a target for AddNew, and no existing row
            ' is read or changed. If Open or any field assignment throws, nothing in this method
            ' removes the rows already written for earlier titles.
            rst = New Recordset
            Try
                rst.Open(sql, ConexaoBd.CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                rst.AddNew()
                rst.Fields.Item("CD_CONTA_CONTABIL").Value = BaixaTitulo.CodigoContaContabil
                rst.Fields.Item("CD_CONTA_CORRENTE").Value = BaixaTitulo.CodigoContaCorrente
                rst.Fields.Item("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                rst.Fields.Item("CD_HISTORICO").Value = BaixaTitulo.CodigoHistorico
                rst.Fields.Item("CD_ITEM").Value = CodigoItemBaixa
                rst.Fields.Item("CD_LANCAMENTO").Value = BaixaTitulo.CodigoLancamento
                rst.Fields.Item("CD_MOEDA").Value = BaixaTitulo.CodigoMoeda
                rst.Fields.Item("CD_ORIGEM_DADOS").Value = 0
                rst.Fields.Item("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                rst.Fields.Item("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                rst.Fields.Item("DS_OBS").Value = BaixaTitulo.Observacoes
                rst.Fields.Item("DT_ATUALIZACAO").Value = DataHoraBaixa
                ' CDate raises an error when the date box does not hold a valid date; the Finally
                ' block still closes the recordset and the error propagates.
                rst.Fields.Item("DT_PAGAMENTO").Value = CDate(txtDataRecebimento.Text)
                rst.Fields.Item("NR_PARCELA").Value = BaixaTitulo.NumeroParcela
                rst.Fields.Item("VL_COTACAO").Value = BaixaTitulo.ValorCotacao
                rst.Fields.Item("VL_DESCONTO").Value = BaixaTitulo.ValorDesconto
                rst.Fields.Item("VL_JURO").Value = BaixaTitulo.ValorJurosMensal
                rst.Fields.Item("VL_MULTA").Value = BaixaTitulo.ValorMultaMensal

                ' Deductions and additions go to columns suffixed CR for receivables and CP for
                ' payables.
                rst.Fields.Item(String.Format("VL_OUTRAS_DEDUCOES_{0}", IIf((operacaoAtual = TipoOperacao.Recebimento), "CR", "CP"))).Value = BaixaTitulo.ValorOutrasDeducoes
                rst.Fields.Item(String.Format("VL_OUTROS_ACRESCIMOS_{0}", IIf((operacaoAtual = TipoOperacao.Recebimento), "CR", "CP"))).Value = BaixaTitulo.ValorOutrosAcrescimos
                rst.Fields.Item("VL_PAGAMENTO").Value = BaixaTitulo.ValorPagamento
                rst.Fields.Item("VL_VARIACAO").Value = BaixaTitulo.ValorVariacaoMoeda

                'GERAR OCORRÊNCIA
                If (operacaoAtual = TipoOperacao.Recebimento) Then
                    ' Only the receivables table gets this flag; payable settlement rows never set
                    ' it.
                    rst.Fields.Item("X_GERAR_OCORRENCIA_BAIXA").Value = GerarOcorrenciaTitulo

                End If

                ' A missing form of payment is stored as DBNull instead of a number, because the
                ' value is a Nullable.
                rst.Fields.Item("CD_FORMA_PAGAMENTO").Value = If(Not BaixaTitulo.CodigoFormaPagamento.HasValue, DBNull.Value, CType(BaixaTitulo.CodigoFormaPagamento, Object))

                ' When no accounting table is given, the column is not assigned and keeps whatever
                ' the insert gives it by default.
                If Not IsNothing(BaixaTitulo.CodigoTabelaContabil) Then rst.Fields.Item("CD_TABELA_CONTABIL").Value = BaixaTitulo.CodigoTabelaContabil

                rst.Update()
            Finally
                ' The recordset is closed only if it is open, so a failed Open does not raise a
                ' second error from Close.
                If rst.State = ObjectStateEnum.adStateOpen Then rst.Close()
                rst = Nothing
            End Try

            ' The link must follow the insert so that it refers to the CD_ITEM just written.
            GerarVinculoBaixaTitulos(BaixaTitulo, CodigoItemBaixa)

            ' Credit-limit and card-fee handling apply only to receivables; the accounting,
            ' advance and cost-split steps below run for both operations.
            If (operacaoAtual = TipoOperacao.Recebimento) Then
                GerarLimiteCredito(BaixaTitulo.CodigoLancamento, Funcoes.ToInteger(txtEntidade.Text, 0), 3, CodigoItemBaixa, BaixaTitulo.NumeroParcela)
                GerarTarifaAdministradoraCartao(BaixaTitulo, CodigoItemBaixa)
            End If

            EfetuarContabilizacaoBaixa(BaixaTitulo, CodigoItemBaixa)
            GerarAdiantamentoSaidaEntidade(BaixaTitulo, CodigoItemBaixa)
            GerarDesdobramentoCustoBaixa(BaixaTitulo, CodigoItemBaixa, Modenizar)

        Next

    End Sub

    ''' <summary>
    ''' Records on an existing link row the daily entry and the receivable title created for the TEF
    ''' fee. The row is located by settlement code, lancamento, parcel and item number, exactly as
    ''' GerarVinculoBaixaTitulos inserted it.
    ''' </summary>
    Private Sub AtualizarVinculoBaixaTitulosReceber(ByVal BaixaTitulo As TituloBaixa, ByVal CodigoItemBaixa As Integer, ByVal CodigoTituloReceber As Integer, ByVal CodigoLancamentoDiario As Integer)

        Dim sql As New StringBuilder

        sql.Append("UPDATE DBO.TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_BAIXA ")
        sql.Append(String.Format("  SET CD_LANCAMENTO_DIARIO_TARIFA_TEF = {0}, ", CodigoLancamentoDiario))
        sql.Append(String.Format("      CD_LANCAMENTO_TITULO_ARECEBER_TARIFA_TEF = {0} ", CodigoTituloReceber))
        sql.Append(String.Format("WHERE CD_ACERTO_FINANCEIRO = {0} ", lbl_Cod.Text))
        sql.Append(String.Format("  AND CD_LANCAMENTO = {0} ", BaixaTitulo.CodigoLancamento))
        sql.Append(String.Format("  AND NR_PARCELA = {0} ", BaixaTitulo.NumeroParcela))
        sql.Append(String.Format("  AND CD_ITEM_BAIXA = {0}", CodigoItemBaixa))

        ConexaoBd.CnBanco.Execute(sql.ToString)

    End Sub

    ''' <summary>
    ''' Builds the query for receivable titles in the current settlement by joining the link table
    ''' to the receivables view on the parcel id. A non-numeric settlement code becomes 0 through
    ''' ToLong. The function is declared without a type, so it returns the string as Object.
    ''' </summary>
    Private Function RetornarSqlConsultaTitulosReceber()

        Dim sql As New StringBuilder

        sql.Append("SELECT ACERTO_FINANCEIRO_TITULOS_ARECEBER.CD_ID, ACERTO_FINANCEIRO_TITULOS_ARECEBER.NR_DIAS_ATRASO, ")
        sql.Append("       ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_DESCONTO, ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_JUROS_MENSAL, ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_JURO_RECEBIDO, ")
        sql.Append("       ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_MULTA_MENSAL, ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_MULTA_RECEBIDO, ")
        sql.Append("       ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_PARCELA, ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_RECEBIDO, ")
        sql.Append("       ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_SALDO,TITULOS_ARECEBER.CD_FILIAL, ")
        sql.Append("       TITULOS_ARECEBER.CD_ID_PARCELA, TITULOS_ARECEBER.CD_LANCAMENTO, TITULOS_ARECEBER.DS_ABREVIACAO_CARTEIRA, ")
        sql.Append("       TITULOS_ARECEBER.DS_CARTEIRA, TITULOS_ARECEBER.DS_CARTEIRA_PARCELA, ")
        sql.Append("       TITULOS_ARECEBER.DS_ESPECIE, TITULOS_ARECEBER.DS_FORMA_PAGAMENTO, ")
        sql.Append("       TITULOS_ARECEBER.DS_OBS, TITULOS_ARECEBER.DS_PORTADOR, ")
        sql.Append("       TITULOS_ARECEBER.DS_REFERENTE,TITULOS_ARECEBER.DT_EMISSAO, ")
        sql.Append("       TITULOS_ARECEBER.DT_VENCIMENTO, TITULOS_ARECEBER.NR_DOCUMENTO, ")
        sql.Append("       TITULOS_ARECEBER.NR_PARCELA, TITULOS_ARECEBER.NR_PARCELAS, ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_OUTRAS_DEDUCOES, ACERTO_FINANCEIRO_TITULOS_ARECEBER.VL_OUTROS_ACRESCIMOS ")
        sql.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS ACERTO_FINANCEIRO_TITULOS_ARECEBER ")
        sql.Append("INNER JOIN SEL_FINANCEIRO_TITULOS_ARECEBER_ACERTO_FINANCEIRO TITULOS_ARECEBER ON ACERTO_FINANCEIRO_TITULOS_ARECEBER.CD_ID_PARCELA = TITULOS_ARECEBER.CD_ID_PARCELA ")
        sql.Append(String.Format("WHERE ACERTO_FINANCEIRO_TITULOS_ARECEBER.CD_ACERTO_FINANCEIRO = {0} ", Funcoes.ToLong(lbl_Cod.Text, 0)))

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Builds the payables query. The inner join to the link table keeps only parcels in this
    ''' settlement, and the WHERE clause keeps only the supplier in `txtEntidade`. Non-numeric codes
    ''' in either box become 0.
    ''' </summary>
    Private Function RetornarSqlCOnsultaTitulosPagar()
        Dim sql As New StringBuilder

        sql.Append("SELECT TITULOS_APAGAR.CD_LANCAMENTO, TITULOS_APAGAR.CD_FILIAL, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.CD_ID, ")
        ' The parcel's own wallet abbreviation wins whenever the parcel has a wallet; otherwise
        ' the title's wallet is used.
        sql.Append("       CASE WHEN CARTEIRA_PARCELAS.CD_CARTEIRA IS NULL THEN CARTEIRA_TITULOS.DS_ABREVIACAO ELSE CARTEIRA_PARCELAS.DS_ABREVIACAO END AS DS_ABREVIACAO_CARTEIRA, ")
        sql.Append("       CARTEIRA_TITULOS.DS_CARTEIRA,CARTEIRA_PARCELAS.DS_CARTEIRA AS DS_CARTEIRA_PARCELA, FORMAS_PAGAMENTO.DS_FORMA_PAGAMENTO, TITULOS_APAGAR.DS_ESPECIE, TITULOS_APAGAR.DT_EMISSAO, TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO, ")
        ' Days overdue are clamped at zero: a parcel due 10 days ago gives 10, and one due
        ' tomorrow gives 0.
        sql.Append("       CASE WHEN DATEDIFF(DAY, TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO, GETDATE()) > 0 THEN DATEDIFF(DAY, TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO, GETDATE()) ELSE 0 END AS NR_DIAS_ATRASO, ")
        sql.Append("       TITULOS_APAGAR_PARCELAS.VL_PARCELA,TITULOS_APAGAR_PARCELAS.NR_PARCELA,TITULOS_APAGAR.NR_PARCELAS,TITULOS_APAGAR.NR_DOCUMENTO, PORTADOR.DS_PORTADOR,TITULOS_APAGAR.DS_OBS, TITULOS_APAGAR.DS_REFERENTE, ")
        ' Sums payment, interest, fine and discount over every settlement of the parcel, so
        ' payments 100, interest 5, fine 2 and discount 3 give 110. The LEFT JOIN plus ISNULL
        ' yields 0 for parcels with no settlements.
        sql.Append("       (SUM(ISNULL(TITULOS_APAGAR_BAIXAS.VL_PAGAMENTO, 0)) + SUM(ISNULL(TITULOS_APAGAR_BAIXAS.VL_JURO, 0)) +SUM(ISNULL(TITULOS_APAGAR_BAIXAS.VL_MULTA, 0)) +SUM(ISNULL(TITULOS_APAGAR_BAIXAS.VL_DESCONTO, 0))) AS VL_RECEBIDO, ")
        sql.Append("       ISNULL(TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_DESCONTO, 0) AS VL_DESCONTO, SUM(ISNULL(TITULOS_APAGAR_BAIXAS.VL_JURO, 0)) AS VL_JURO_RECEBIDO, SUM(ISNULL(TITULOS_APAGAR_BAIXAS.VL_MULTA, 0)) AS  VL_MULTA_RECEBIDO, ")
        sql.Append("       TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_SALDO, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_JUROS_MENSAL, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_MULTA_MENSAL,TITULOS_APAGAR_PARCELAS.CD_ID AS CD_ID_PARCELA, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_OUTRAS_DEDUCOES, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_OUTROS_ACRESCIMOS  ")
        sql.Append("FROM TBL_FINANCEIRO_TITULOS_APAGAR TITULOS_APAGAR WITH (NOLOCK) ")
        sql.Append("JOIN dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS TITULOS_APAGAR_PARCELAS WITH (NOLOCK) ON TITULOS_APAGAR.CD_LANCAMENTO = TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO ")
        sql.Append("JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.CD_ID_PARCELA = TITULOS_APAGAR_PARCELAS.CD_ID AND ")
        sql.Append(String.Format("                                                TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.CD_ACERTO_FINANCEIRO = {0} ", If(IsNumeric(lbl_Cod.Text), lbl_Cod.Text, 0)))
        sql.Append("LEFT JOIN dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS TITULOS_APAGAR_BAIXAS With (NOLOCK) ON TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO AND ")
        sql.Append("                                                                                          TITULOS_APAGAR_PARCELAS.NR_PARCELA = TITULOS_APAGAR_BAIXAS.NR_PARCELA ")
        sql.Append("LEFT JOIN dbo.TBL_FINANCEIRO_CARTEIRA CARTEIRA_TITULOS WITH (NOLOCK) ON TITULOS_APAGAR.CD_CARTEIRA = CARTEIRA_TITULOS.CD_CARTEIRA ")
        sql.Append("LEFT JOIN dbo.TBL_FINANCEIRO_CARTEIRA AS CARTEIRA_PARCELAS WITH (NOLOCK) ON TITULOS_APAGAR_PARCELAS.CD_CARTEIRA = CARTEIRA_PARCELAS.CD_CARTEIRA ")
        sql.Append("LEFT JOIN dbo.TBL_FINANCEIRO_FORMAS_PAGAMENTO FORMAS_PAGAMENTO WITH (NOLOCK)ON TITULOS_APAGAR.CD_FORMA_PAGAMENTO = FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO  ")
        sql.Append("LEFT JOIN dbo.TBL_FINANCEIRO_PORTADOR PORTADOR WITH (NOLOCK) ON TITULOS_APAGAR.CD_PORTADOR = PORTADOR.CD_PORTADOR ")
        sql.Append(String.Format(" WHERE CD_FORNECEDOR = {0} ", If(IsNumeric(txtEntidade.Text), txtEntidade.Text, 0)))
        ' These SUM aggregates require every non-aggregated column to appear here; a column added
        ' to the SELECT must also be added to this GROUP BY.
        sql.Append("GROUP BY TITULOS_APAGAR.CD_LANCAMENTO,TITULOS_APAGAR.CD_FILIAL, CARTEIRA_PARCELAS.CD_CARTEIRA, CARTEIRA_TITULOS.DS_ABREVIACAO,CARTEIRA_TITULOS.DS_CARTEIRA,CARTEIRA_PARCELAS.DS_CARTEIRA,FORMAS_PAGAMENTO.DS_FORMA_PAGAMENTO,TITULOS_APAGAR.DS_ESPECIE,  TITULOS_APAGAR.DT_EMISSAO,  TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO,TITULOS_APAGAR_PARCELAS.VL_PARCELA, ")
        sql.Append("         TITULOS_APAGAR_PARCELAS.NR_PARCELA, TITULOS_APAGAR.NR_PARCELAS,  TITULOS_APAGAR.NR_DOCUMENTO,PORTADOR.DS_PORTADOR,TITULOS_APAGAR.DS_OBS, TITULOS_APAGAR.DS_REFERENTE,TITULOS_APAGAR_PARCELAS.VL_SALDO,TITULOS_APAGAR_PARCELAS.VL_JUROS_CALCULADO,TITULOS_APAGAR_PARCELAS.VL_MULTA_CALCULADO,TITULOS_APAGAR_PARCELAS.CD_ID,CARTEIRA_PARCELAS.DS_ABREVIACAO,TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.CD_ID, ")
        sql.Append("         TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_JUROS_MENSAL, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_MULTA_MENSAL,TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_SALDO,TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_DESCONTO, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_OUTRAS_DEDUCOES, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_OUTROS_ACRESCIMOS ")
        Return sql.ToString()

    End Function

    ''' <summary>
    ''' Runs only for a saved settlement. It opens the cheque search for redemption, then reloads
    ''' the cheque grid and totals and recomputes the cheque tab buttons.
    ''' </summary>
    Private Sub AdicionarCheques()

        If IsGravado() Then
            ChamarFormularioPesquisaChequeTitulos(TipoMovimentacao.ResgateCheques, operacaoAtual)
            Procedures.Loading_Inicia(False)
            CarregarGridChequesReceber()
            CarregarTotais()
            Procedures.Loading_Fim(False)
            ControlarBotoesAbaChequesReceber()
        End If

    End Sub

    ''' <summary>
    ''' For each cheque, marks the received cheque as written off, using the form's payment date,
    ''' the cheque's entry account and its history. It then creates the movement and the transfer
    ''' and links both results to the cheque.
    ''' </summary>
    Private Sub BaixarResgateCheques(ByVal cheques As IEnumerable(Of ChequeMovimentacao))

        Dim sql As StringBuilder
        Dim DataHoraBaixa As Date

        For Each cheque In cheques

            ' One server timestamp per cheque is passed to both the movement and the transfer, so
            ' both share the same time.
            DataHoraBaixa = Funcoes.Busca_DataHora_Servidor(4)

            sql = New StringBuilder
            sql.Append("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS ")
            sql.Append("   SET X_BAIXADO = 1, ")
            sql.Append(String.Format("      DT_BAIXA = {0}, ", Funcoes.FormatStandardDateTime(txtDataRecebimento.Text)))
            sql.Append(String.Format("      CD_CONTA_CORRENTE_BAIXA = {0}, ", cheque.CodigoContaCorrenteEntrada))
            sql.Append(String.Format("      CD_HISTORICO_BAIXA = {0} ", cheque.CodigoHistorico))
            sql.Append(String.Format("WHERE CD_LANCAMENTO = {0} ", cheque.CodigoLancamento))

            ConexaoBd.CnBanco.Execute(sql.ToString)

            ' Arguments are evaluated left to right, so the movement is generated before the
            ' transfer, and both run before the link insert.
            GerarVinculoBaixaChequesReceber(cheque.CodigoLancamento, GerarMovimentacaoCheque(cheque, DataHoraBaixa), GerarTransferenciaCheque(cheque, DataHoraBaixa))

        Next

        ' The credit-limit update runs once, after the loop and for receivables only, over the
        ' whole cheque collection.
        If operacaoAtual = TipoOperacao.Recebimento Then AtualizarLimiteCreditoClienteCheques(cheques)

    End Sub

    ''' <summary>
    ''' A null or empty list does nothing. Each entry inserts an entity advance row and then a row
    ''' linking that advance to this settlement.
    ''' </summary>
    Private Sub GerarBaixasAdiantamento(ByVal lancamentos As List(Of LancamentoAdiantamento))

        Dim repositorio As New RepositorioBase
        Dim lancamento As LancamentoAdiantamento
        Dim sqlInsert As StringBuilder
        Dim CodigoLancamento As Integer
        Dim CodigoAdiantamento As Integer
        Dim IdContaCorrenteAdiantamentoOrigem As Integer

        If Not lancamentos Is Nothing AndAlso lancamentos.Count > 0 Then

            For Each lancamento In lancamentos

                sqlInsert = New StringBuilder

                ' The source account is fetched inside the loop, so it is read again for every
                ' entry.
                IdContaCorrenteAdiantamentoOrigem = Me.ObterContaCorrenteAdiantamentoCliente()

                ' Operation decides both the lancamento column (CD_LCTO_CR or CD_LCTO_CP) and
                ' which flag column is set to 1. CD_ITEM and NR_PARCELA are fixed at 1, and the
                ' exit account is null.
                sqlInsert.Append(String.Format("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(CD_CONTA_CORRENTE_ENTRADA,CD_CONTA_CORRENTE_SAIDA,CD_EMPRESA      ,CD_ENTIDADE          ,CD_FILIAL                      ,CD_ITEM,CD_LCTO_{0}, DS_REFERENTE            ,NR_PARCELA,VL_SAIDA                                    ,DT_LANCAMENTO                                        ,{1}) ", If(operacaoAtual = TipoOperacao.Recebimento, "CR", "CP"), If(operacaoAtual = TipoOperacao.Recebimento, "X_ADTO_CLIENTE", "X_ADTO_FORNECEDOR")))
                ' Single quotes in the reference are doubled so the text stays inside its SQL
                ' literal; for example, a'b is written as 'a''b'.
                sqlInsert.Append(String.Format("                                     VALUES({0}          ,null                   ,{1},{2},{3},1      ,{4}                                      ,'{5}',1         ,{6},{7},1 ) ", IdContaCorrenteAdiantamentoOrigem, Variaveis.Codigo_Empresa, Funcoes.ToInteger(txtEntidade.Text, 0), Funcoes.ToInteger(txtFilial.Text, 0), lancamento.CodigoLancamento, Replace(lancamento.Referente, "'", "''"), Funcoes.FormatDecimalValue(lancamento.ValorSaida), Funcoes.FormatStandardDateTime(txtDataRecebimento.Text)))
                ' The value returned by Inserir is stored as CD_ADIANTAMENTO in the link row
                ' below.
                CodigoAdiantamento = repositorio.Inserir(sqlInsert.ToString)

                sqlInsert = New StringBuilder
                sqlInsert.Append("INSERT INTO DBO.TBL_FINANCEIRO_ACERTO_FINANCEIRO_ADIANTAMENTO (CD_ACERTO_FINANCEIRO,CD_TRANSFERENCIA,VL_ADIANTAMENTO                            ,CD_ADIANTAMENTO    ,CD_OPERACAO) ")
                ' The link leaves the transfer and operation columns null and repeats the
                ' advance's exit value as VL_ADIANTAMENTO.
                sqlInsert.Append(String.Format("                                                      VALUES ({0}   ,null            ,{1},{2},null) ", lbl_Cod.Text, Funcoes.FormatDecimalValue(lancamento.ValorSaida), CodigoAdiantamento))
                ConexaoBd.CnBanco.Execute(sqlInsert.ToString)

            Next

        End If

    End Sub

End Class
