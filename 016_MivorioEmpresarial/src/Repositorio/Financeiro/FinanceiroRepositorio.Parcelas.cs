using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The receivables' instalments and the sales a grouped receivable gathered, as the settlement screens read them.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>The receivable's instalment with the number, or null.</summary>
        public TituloReceberParcela ObterParcelaTituloReceberNumeroParcela(int codigoLancamento, int numeroParcela)
        {
            return ObterParcelasTituloReceberNumeroParcela(codigoLancamento, numeroParcela).FirstOrDefault();
        }

        /// <summary>The receivable's instalments with the number (none when it has no such instalment yet).</summary>
        public List<TituloReceberParcela> ObterParcelasTituloReceberNumeroParcela(int codigoLancamento, int numeroParcela)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TituloReceberParcela>().Where(p => p.CodigoTituloReceber == codigoLancamento && p.NumeroParcela == numeroParcela).ToList();
        }

        /// <summary>
        /// The receivables of the company's branch whose instalments a grouped receivable gathered (their instalments'
        /// CD_LANCAMENTO_AGRUPADO), each once, with the sale each came from (CodigoNotaFaturamento).
        /// </summary>
        public List<TituloReceber> ObterVendasLancamentosAgrupados(int codigoLancamentoAgrupado, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
            {
                var titulos = (from parcela in contexto.GetTable<TituloReceberParcela>()
                               where parcela.CodigoLancamentoAgrupado == codigoLancamentoAgrupado
                               select parcela.CodigoTituloReceber).Distinct();
                return contexto.GetTable<TituloReceber>()
                    .Where(t => titulos.Contains(t.Codigo) && t.CodigoEmpresa == codigoEmpresa && t.CodigoFilial == codigoFilial)
                    .OrderBy(t => t.Codigo).ToList();
            }
        }
    }
}
