using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The commission share of a sale the settlement screens pay commissions by.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>
        /// The commission share (%) of the sale of the company's branch: its items' commission (VL_COMISSAO of
        /// TBL_NOTAS_FATURAMENTO_ITENS, as the invoice screens write it) over their total; 0 when none.
        /// </summary>
        public decimal ObterPercentualComissaoContasReceber(int codigoVenda, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>(
                    "SELECT CASE WHEN SUM(I.VL_TOTAL) > 0 THEN ROUND(SUM(ISNULL(I.VL_COMISSAO, 0)) * 100 / SUM(I.VL_TOTAL), 4) ELSE 0 END " +
                    "FROM TBL_NOTAS_FATURAMENTO_ITENS I INNER JOIN TBL_NOTAS_FATURAMENTO N ON N.CD_LANCAMENTO = I.CD_LANCAMENTO " +
                    "WHERE N.CD_LANCAMENTO = @venda AND N.CD_EMPRESA = @empresa AND N.CD_FILIAL = @filial",
                    new DataParameter("venda", codigoVenda), new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial))
                    .FirstOrDefault() ?? 0m;
        }

        /// <summary>The commission share (%) of the sale a return (payable) refers to, taken back from the salesperson; as for a receivable.</summary>
        public decimal ObterPercentualComissaoContasPagar(int codigoVenda, int codigoEmpresa, int codigoFilial)
        {
            return ObterPercentualComissaoContasReceber(codigoVenda, codigoEmpresa, codigoFilial);
        }
    }
}
