using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>
    /// Fills the user's rows of the planned-versus-realised cash-flow report (TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO_REALIZADO)
    /// from the finance views, as the realised (TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO) and planned (TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO)
    /// reports fill theirs: realised payments and receipts in VL_PAGAMENTO / VL_RECEBIMENTO, open titles in VL_APAGAR /
    /// VL_ARECEBER, projections in VL_APAGAR_PROJECOES / VL_ARECEBER_PROJECOES, each row marked with its origin
    /// (DS_ORIGEM: CP, CDS, CR, CDR, TRF, CRP, PED, CHQ, CPP, CHE, ORC). The filters are the screen's SQL conditions on
    /// each view's columns; the screen clears the user's rows first.
    /// </summary>
    public class FinanceiroRelatoriosRepositorio
    {
        private const string Tabela = "DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO_REALIZADO";
        private readonly int _codigoUsuario;

        public FinanceiroRelatoriosRepositorio(int codigoUsuario)
        {
            _codigoUsuario = codigoUsuario;
        }

        private const string ColunasRealizado =
            "(CD_USUARIO, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA, ";

        private const string ColunasPrevisto =
            "(CD_USUARIO, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, ";

        /// <summary>The titles' date the planned rows are placed at: the due date, or the issue date when the screen filters by issue (option 1).</summary>
        private static string DataPrevista(int dataFiltrar)
        {
            return dataFiltrar == 1 ? "DT_EMISSAO" : "DT_VENCIMENTO";
        }

        private void Executar(string comando)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute(comando, new DataParameter("usuario", _codigoUsuario));
        }

        /// <summary>Realised payments of payables (SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR), origin CP.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoPagamentosCP(string filtro, string filtroCarteiraParcela)
        {
            Executar($"INSERT INTO {Tabela} {ColunasRealizado}VL_PAGAMENTO, CD_CARTEIRA_PARCELA) " +
                     "SELECT @usuario, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, 'CP', " +
                     "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, CD_CARTEIRA_PARCELA " +
                     $"FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR WHERE ({filtro} {filtroCarteiraParcela})");
        }

        /// <summary>Realised payments of daily entries (SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS), origin CDS; the paid value is also the instalment's.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoPagamentosCD(string filtro)
        {
            Executar($"INSERT INTO {Tabela} {ColunasRealizado}VL_PAGAMENTO) " +
                     "SELECT @usuario, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, 'CDS', " +
                     "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO, VL_PAGAMENTO " +
                     $"FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS WHERE ({filtro})");
        }

        /// <summary>Realised receipts of receivables (SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER), origin CR; filtroSituacao is appended to the filter as the screen writes it.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoRecebimentosCR(string filtro, string filtroSituacao)
        {
            Executar($"INSERT INTO {Tabela} {ColunasRealizado}VL_RECEBIMENTO, CD_CARTEIRA_PARCELA) " +
                     "SELECT @usuario, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE, 'CR', " +
                     "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, CD_CARTEIRA_PARCELA " +
                     $"FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE ({filtro} {filtroSituacao})");
        }

        /// <summary>Realised receipts of daily entries (SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS), origin CDR; the received value is also the instalment's.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoRecebimentosCD(string filtro)
        {
            Executar($"INSERT INTO {Tabela} {ColunasRealizado}VL_RECEBIMENTO) " +
                     "SELECT @usuario, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE, 'CDR', " +
                     "NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO, VL_PAGAMENTO " +
                     $"FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE ({filtro})");
        }

        /// <summary>Transfers into the chosen accounts (SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS) of the operation, as receipts, origin TRF.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoTransferenciasEntradasTRF(string filtro, string filtroContaCorrenteEntrada, int codigoOperacao)
        {
            InserirTransferencias(filtro, filtroContaCorrenteEntrada, codigoOperacao, "VL_RECEBIMENTO");
        }

        /// <summary>Transfers out of the chosen accounts (SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS) of the operation, as payments, origin TRF.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoTransferenciasSaidasTRF(string filtro, string filtroContaCorrenteSaida, int codigoOperacao)
        {
            InserirTransferencias(filtro, filtroContaCorrenteSaida, codigoOperacao, "VL_PAGAMENTO");
        }

        private void InserirTransferencias(string filtro, string filtroContaCorrente, int codigoOperacao, string colunaValor)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"INSERT INTO {Tabela} (CD_USUARIO, CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, " +
                                 $"DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_PARCELA, {colunaValor}) " +
                                 "SELECT @usuario, CD_TRANSFERENCIA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_CADASTRO, DT_TRANSFERENCIA, DT_TRANSFERENCIA, " +
                                 "DS_REFERENTE, 'TRF', ISNULL(NR_DOCUMENTO, ''), 1, 1, VL_TRANSFERENCIA, VL_TRANSFERENCIA " +
                                 $"FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE ({filtro}) {filtroContaCorrente} AND CD_OPERACAO = @operacao",
                    new DataParameter("usuario", _codigoUsuario), new DataParameter("operacao", codigoOperacao));
        }

        /// <summary>
        /// Open receivables (SRE_FINANCEIRO_TITULOS_ARECEBER), origin CR, their balance in VL_ARECEBER; the collection days
        /// (NR_DIAS_ADICIONADOS) are the wallet's (NR_VENCIMENTO_COBRANCA) or else the screen's collection method, as the
        /// planned report writes them for SP_VENCIMENTO_COBRANCA.
        /// </summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoContasReceberCR(string filtro, int metodoVencimentoCobranca, int dataFiltrar)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"INSERT INTO {Tabela} {ColunasPrevisto}VL_ARECEBER, NR_DIAS_ADICIONADOS, CD_CARTEIRA_PARCELA) " +
                                 $"SELECT @usuario, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DS_ENTIDADE, DT_EMISSAO, {DataPrevista(dataFiltrar)}, DS_REFERENTE, 'CR', " +
                                 "NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, VL_SALDO, CASE WHEN NR_VENCIMENTO_COBRANCA > 0 THEN NR_VENCIMENTO_COBRANCA ELSE @metodo END, CD_CARTEIRA_PARCELA " +
                                 $"FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER WHERE {filtro}",
                    new DataParameter("usuario", _codigoUsuario), new DataParameter("metodo", metodoVencimentoCobranca));
        }

        /// <summary>Unpaid receipt projections (SRE_FINANCEIRO_RECEBIMENTOS_PROJECOES), origin CRP, in VL_ARECEBER_PROJECOES.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesReceberCRP(string filtro, int dataFiltrar)
        {
            InserirPrevisto("SRE_FINANCEIRO_RECEBIMENTOS_PROJECOES", "CD_ENTIDADE", "DS_ENTIDADE", "NR_PARCELA", "CD_LANCAMENTO", "NR_PARCELA", "'CRP'", "VL_ARECEBER_PROJECOES", filtro, dataFiltrar);
        }

        /// <summary>Orders' planned instalments (SRE_FINANCEIRO_PREVISAO_PEDIDOS), origin PED, in VL_ARECEBER.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesPedidosPED(string filtro, int dataFiltrar)
        {
            InserirPrevisto("SRE_FINANCEIRO_PREVISAO_PEDIDOS", "CD_ENTIDADE", "DS_ENTIDADE", "NR_PARCELA", "CD_LANCAMENTO", "NR_PARCELA", "'PED'", "VL_ARECEBER", filtro, dataFiltrar);
        }

        /// <summary>Cheques received and not yet cleared (SRE_FINANCEIRO_CHEQUES_RECEBIDOS_ARECEBER), origin CHQ, each as instalment 1 of 1, in VL_ARECEBER.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesChequesReceberCHQ(string filtro, int dataFiltrar)
        {
            InserirPrevisto("SRE_FINANCEIRO_CHEQUES_RECEBIDOS_ARECEBER", "CD_CLIENTE", "DS_CLIENTE", "1", "NR_DOCUMENTO", "1", "'CHQ'", "VL_ARECEBER", filtro, dataFiltrar);
        }

        /// <summary>Open payables (SRE_FINANCEIRO_TITULOS_APAGAR), origin CP, their balance in VL_APAGAR.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoContasPagarCP(string filtro, int dataFiltrar)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"INSERT INTO {Tabela} {ColunasPrevisto}VL_APAGAR, CD_CARTEIRA_PARCELA) " +
                                 $"SELECT @usuario, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, {DataPrevista(dataFiltrar)}, DS_REFERENTE, 'CP', " +
                                 "NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, VL_SALDO, CD_CARTEIRA_PARCELA " +
                                 $"FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR WHERE {filtro}",
                    new DataParameter("usuario", _codigoUsuario));
        }

        /// <summary>Unpaid payment projections that generated no payable yet (SRE_FINANCEIRO_PAGAMENTOS_PROJECOES), origin CPP, in VL_APAGAR_PROJECOES.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesPagarCPP(string filtro, int dataFiltrar)
        {
            InserirPrevisto("SRE_FINANCEIRO_PAGAMENTOS_PROJECOES", "CD_ENTIDADE", "DS_ENTIDADE", "NR_PARCELA", "CD_LANCAMENTO", "NR_PARCELA", "'CPP'", "VL_APAGAR_PROJECOES", filtro, dataFiltrar);
        }

        /// <summary>Cheques issued and not yet cleared (SRE_FINANCEIRO_CHEQUES_EMITIDOS_APAGAR), origin CHE, each as instalment 1 of 1, in VL_APAGAR.</summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesChequesAbertosCHE(string filtro, int dataFiltrar)
        {
            InserirPrevisto("SRE_FINANCEIRO_CHEQUES_EMITIDOS_APAGAR", "CD_CLIENTE", "DS_CLIENTE", "1", "NR_DOCUMENTO", "1", "'CHE'", "VL_APAGAR", filtro, dataFiltrar);
        }

        /// <summary>
        /// Open purchase orders' planned instalments (SRE_FINANCEIRO_TITULOS_APAGAR_ORDEM_COMPRA), origin ORC, each as instalment 1 of 1:
        /// the invoiced share in VL_APAGAR, the rest in VL_APAGAR_PROJECOES.
        /// </summary>
        public void InserirRelatorioFluxoCaixaPrevistoRealizadoProjecoesOrdemCompraORC(string filtro, int dataFiltrar)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"INSERT INTO {Tabela} {ColunasPrevisto}VL_APAGAR, VL_APAGAR_PROJECOES) " +
                                 $"SELECT @usuario, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, 1, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, {DataPrevista(dataFiltrar)}, DS_REFERENTE, 'ORC', " +
                                 "NR_DOCUMENTO, 1, VL_PARCELA, VL_PARCELA, VL_PARCELA_NF, VL_APAGAR_PROJECOES " +
                                 $"FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_ORDEM_COMPRA WHERE ({filtro.Replace("CD_ENTIDADE", "CD_FORNECEDOR")})",
                    new DataParameter("usuario", _codigoUsuario));
        }

        private void InserirPrevisto(string visao, string colunaEntidade, string colunaNomeEntidade, string parcela, string documento, string parcelas,
            string origem, string colunaValor, string filtro, int dataFiltrar)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"INSERT INTO {Tabela} {ColunasPrevisto}{colunaValor}) " +
                                 $"SELECT @usuario, CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, {parcela}, CD_EMPRESA, CD_FILIAL, {colunaEntidade}, {colunaNomeEntidade}, DT_EMISSAO, {DataPrevista(dataFiltrar)}, DS_REFERENTE, {origem}, " +
                                 $"{documento}, {parcelas}, VL_PARCELA, VL_PARCELA, VL_PARCELA FROM DBO.{visao} WHERE {filtro}",
                    new DataParameter("usuario", _codigoUsuario));
        }

        /// <summary>
        /// The accounts (TBL_FINANCEIRO_CONTA_CORRENTE) outside the chosen companies and branches (lists separated by ";"), whose
        /// balances the report leaves out; none when no company or branch is chosen.
        /// </summary>
        public List<int> BuscarContaCorrenteInvalida(string empresas, string filiais)
        {
            var codigosEmpresa = Codigos(empresas);
            var codigosFilial = Codigos(filiais);
            if (codigosEmpresa.Count == 0 && codigosFilial.Count == 0)
                return new List<int>();
            using (var contexto = new BancoContexto())
                return contexto.Query<ContaCorrenteFilial>("SELECT CD_CONTA_CORRENTE AS Codigo, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE")
                    .Where(c => (codigosEmpresa.Count > 0 && !codigosEmpresa.Contains(c.CodigoEmpresa ?? 0)) || (codigosFilial.Count > 0 && !codigosFilial.Contains(c.CodigoFilial ?? 0)))
                    .Select(c => c.Codigo).ToList();
        }

        private static List<int> Codigos(string lista)
        {
            return (lista ?? "").Split(';').Select(c => c.Trim()).Where(c => int.TryParse(c, out _)).Select(int.Parse).ToList();
        }

        private sealed class ContaCorrenteFilial
        {
            public int Codigo { get; set; }
            public int? CodigoEmpresa { get; set; }
            public int? CodigoFilial { get; set; }
        }
    }
}
