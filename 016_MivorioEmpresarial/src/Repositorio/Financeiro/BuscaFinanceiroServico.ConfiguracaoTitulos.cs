using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>Financial settings and receivables as the invoicing and finance screens of 026 read them.</summary>
    public partial class BuscaFinanceiroServico
    {
        /// <summary>The branch's financial settings (TBL_FINANCEIRO_CONFIGURACOES), or empty settings when it has none.</summary>
        public FinanceiroConfiguracao BuscarConfiguracaoFinanceiro(int codigoFilial)
        {
            return _contexto.GetTable<FinanceiroConfiguracao>().FirstOrDefault(x => x.CodigoFilial == codigoFilial)
                   ?? new FinanceiroConfiguracao { CodigoFilial = codigoFilial };
        }

        /// <summary>The instalments of the receivables the sales invoice generated, by due date.</summary>
        public List<TituloReceberParcela> BuscarParcelasNotaFaturamento(int codigoLancamento)
        {
            return _contexto.Consultar<TituloReceberParcela>(
                "SELECT P.CD_LANCAMENTO AS CodigoTituloReceber, P.NR_PARCELA AS NumeroParcela, P.DT_VENCIMENTO AS DataVencimento, P.VL_VALOR AS Valor " +
                "FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS P INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER T ON T.CD_LANCAMENTO = P.CD_LANCAMENTO " +
                "WHERE T.CD_NOTA_FATURAMENTO = @nota ORDER BY P.DT_VENCIMENTO, P.CD_LANCAMENTO, P.NR_PARCELA",
                new DataParameter("nota", codigoLancamento));
        }

        /// <summary>The links to the sales-force service of the receivable's instalments in the branch.</summary>
        public List<TitulosAReceberParcelasIntegracoesApi> BuscarTituloAReceberParcelasIntegracaoApi(int codigoLancamento, int codigoFilial)
        {
            return _contexto.GetTable<TitulosAReceberParcelasIntegracoesApi>()
                            .Where(x => x.CodigoLancamento == codigoLancamento && x.CodigoFilial == codigoFilial).ToList();
        }
    }
}
