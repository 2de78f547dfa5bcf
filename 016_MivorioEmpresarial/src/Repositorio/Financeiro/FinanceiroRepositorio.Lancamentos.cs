using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades;
using Mivorio.Empresarial.Entities.Financeiro;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The daily entries, transfers and grouped receivables the settlement and import screens read.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>The account's daily entry (TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS), or null.</summary>
        public LancamentoDiario ObterLancamentoDiario(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<LancamentoDiario>().FirstOrDefault(l => l.Codigo == codigoLancamento);
        }

        /// <summary>The transfer between accounts (TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS), or null.</summary>
        public ContaCorrenteTransferencia ObterContaCorrenteTransferencia(int codigoTransferencia)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ContaCorrenteTransferencia>().FirstOrDefault(t => t.Codigo == codigoTransferencia);
        }

        /// <summary>The INSS of the payable's instalments (TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_VALOR_INSS), summed; 0 when none.</summary>
        public decimal BuscarValorInssTituloAPagarParcelas(int codigoLancamento)
        {
            return SomarParcelasTituloAPagar("VL_VALOR_INSS", codigoLancamento);
        }

        /// <summary>The other entities' amount of the payable's instalments (VL_VALOR_OUTRAS_ENTIDADES), summed; 0 when none.</summary>
        public decimal BuscarValorOutrasEntidadesTituloAPagarParcelas(int codigoLancamento)
        {
            return SomarParcelasTituloAPagar("VL_VALOR_OUTRAS_ENTIDADES", codigoLancamento);
        }

        private static decimal SomarParcelasTituloAPagar(string coluna, int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>($"SELECT SUM({coluna}) FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = @lancamento",
                    new DataParameter("lancamento", codigoLancamento)).FirstOrDefault() ?? 0m;
        }

        /// <summary>The first row of T's table that matches the caller's condition (e.g. an agreement by CD_CONVENIO), or null.</summary>
        public T ObterEntidade<T>(string condicao)
        {
            return DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador<T>(condicao);
        }

        /// <summary>
        /// The instalments a grouped receivable (CD_LANCAMENTO_AGRUPADO) gathered from the receivables of the sale
        /// (TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO), in instalment order.
        /// </summary>
        public List<FinanceiroTitulosAReceberParcelas> ObterParcelasVendasLancamentosAgrupados(int codigoLancamentoAgrupado, int codigoVenda)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<FinanceiroTitulosAReceberParcelas>(
                    "SELECT P.CD_LANCAMENTO AS cdLancamento, P.NR_PARCELA AS nrParcela, P.VL_SALDO AS vlSaldo FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS P " +
                    "INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER T ON T.CD_LANCAMENTO = P.CD_LANCAMENTO " +
                    "WHERE P.CD_LANCAMENTO_AGRUPADO = @agrupado AND T.CD_NOTA_FATURAMENTO = @venda ORDER BY P.CD_LANCAMENTO, P.NR_PARCELA",
                    new DataParameter("agrupado", codigoLancamentoAgrupado), new DataParameter("venda", codigoVenda));
        }

        /// <summary>The sale (TBL_NOTAS_FATURAMENTO) of the company's branch, with the salesperson its commission goes to; null when none.</summary>
        public NotasFaturamento ObterVendaLancamentoComissao(int codigoVenda, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<NotasFaturamento>(
                    "SELECT CD_LANCAMENTO AS cdLancamento, CD_VENDEDOR AS cdVendedor FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @venda AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("venda", codigoVenda), new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault();
        }
    }
}
