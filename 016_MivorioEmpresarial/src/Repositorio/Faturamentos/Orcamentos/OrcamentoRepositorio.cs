using System.Collections.Generic;
using System.Linq;
using LinqToDB;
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

        /// <summary>
        /// Recomputes the item's margin from the material's current average cost in the branch
        /// (MaterialRepositorio.BuscarCustoMedioMaterial): VL_MARGEM_CALCULADA is the item's total less its cost, PR_MARGEM_CALCULADA
        /// that margin over the total and PR_LUCRO_CALCULADO over the cost (the item screen averages them as
        /// Sum(VL_MARGEM_CALCULADA) / Sum(VL_TOTAL)); a zero total or cost leaves its percentage at 0.
        /// </summary>
        public void AtualizarMargemLucro(int codigoItem, int codigoMaterial, int codigoEmpresa, int codigoFilial, int codigoOrcamento)
        {
            var custoMedio = new Materiais.MaterialRepositorio(null).BuscarCustoMedioMaterial(codigoMaterial, codigoEmpresa, codigoFilial);
            using (var contexto = new BancoContexto())
            {
                var item = contexto.Query<ItemMargem>("SELECT NR_QUANTIDADE AS Quantidade, VL_TOTAL AS Total FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = @orcamento AND CD_ITEM = @item",
                    new DataParameter("orcamento", codigoOrcamento), new DataParameter("item", codigoItem)).FirstOrDefault();
                if (item == null)
                    return;
                var custo = custoMedio * (item.Quantidade ?? 0m);
                var total = item.Total ?? 0m;
                var margem = total - custo;
                contexto.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_MARGEM_CALCULADA = @margem, PR_MARGEM_CALCULADA = @percentualMargem, PR_LUCRO_CALCULADO = @percentualLucro " +
                    "WHERE CD_ORCAMENTO = @orcamento AND CD_ITEM = @item",
                    new DataParameter("margem", System.Math.Round(margem, 2)),
                    new DataParameter("percentualMargem", total == 0 ? 0m : System.Math.Round(margem / total * 100m, 2)),
                    new DataParameter("percentualLucro", custo == 0 ? 0m : System.Math.Round(margem / custo * 100m, 2)),
                    new DataParameter("orcamento", codigoOrcamento), new DataParameter("item", codigoItem));
            }
        }

        private sealed class ItemMargem
        {
            public decimal? Quantidade { get; set; }
            public decimal? Total { get; set; }
        }
    }
}
