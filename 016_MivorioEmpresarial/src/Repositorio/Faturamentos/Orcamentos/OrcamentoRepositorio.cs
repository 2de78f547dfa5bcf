using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
{
    /// <summary>The quotations' items (TBL_ORCAMENTOS_ITENS) as the quotation screens check them.</summary>
    public class OrcamentoRepositorio
    {
        /// <summary>The callers hand in the program's repository; the rows are read through the data
        /// context on the program's connection entry.</summary>
        public OrcamentoRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>
        /// The item codes of the quotation's items sold on promotion (X_PROMOCAO, which the screens set to 1 when
        /// the price came from a promotion); the counter screen compares their count with the item count.
        /// </summary>
        public IEnumerable<string> ObterItensEmPromocao(int codigoOrcamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>(
                        "SELECT CD_ITEM FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = @orcamento AND X_PROMOCAO = 1 ORDER BY CD_ITEM",
                        new DataParameter("orcamento", codigoOrcamento))
                    .Select(item => item.ToString()).ToList();
        }

        /// <summary>The quotation's items' total before discount (the sum of TBL_ORCAMENTOS_ITENS.VL_TOTAL, VL_TOTAL_LIQUIDO being after it); 0 when none.</summary>
        public decimal ObterValorTotalSemDesconto(int codigoOrcamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>("SELECT SUM(VL_TOTAL) FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = @orcamento",
                    new DataParameter("orcamento", codigoOrcamento)).FirstOrDefault() ?? 0m;
        }
    }
}
