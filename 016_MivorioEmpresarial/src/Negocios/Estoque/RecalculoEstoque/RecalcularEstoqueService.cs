/*
 * Runs, on a worker thread, the stored procedures that recalculate each warehouse balance and each
 * lot balance of the filtered products. Deletar turns the product and branch lists into IN
 * clauses, reads the distinct warehouse–material and lot–material pairs from the stock views, and
 * calls the matching procedure once per pair, all within one context. Nothing happens when no
 * product is given, and an empty branch list leaves the branch condition out.
 */
using System.Linq;
using System.Threading.Tasks;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Dtos;

namespace Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque
{
    /// <summary>
    /// The stock recalculation of products and branches after a document leaves the stock: each warehouse and lot balance of the products
    /// in the branches (SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO, SEL_MATERIAIS_ESTOQUE_LOTES) is recalculated (SP_CALCULA_ESTOQUE_ALMOXARIFADO,
    /// SP_CALCULA_ESTOQUE_LOTES), as the stock recalculation screen does.
    /// </summary>
    public class RecalcularEstoqueService
    {
        public Task Deletar(FiltrosRecalcularEstoqueEnvioDto filtros)
        {
            return Task.Run(() =>
            {
                // Returning here also keeps an empty IN () list out of the SQL.
                if (filtros.ListaCodigoProduto.Count == 0)
                    return;
                var produtos = string.Join(",", filtros.ListaCodigoProduto);
                // An empty branch list adds no condition, so every branch's warehouses are taken;
                // branches 1 and 3 give " AND CD_FILIAL IN (1,3)".
                var filiais = filtros.ListaCodigoFilial.Count == 0 ? "" : " AND CD_FILIAL IN (" + string.Join(",", filtros.ListaCodigoFilial) + ")";
                using (var contexto = new BancoContexto())
                {
                    // ToList reads all the pairs first, so no reader is still open on the context
                    // while each procedure runs through it.
                    foreach (var saldo in contexto.Query<SaldoEstoque>($"SELECT DISTINCT CD_ALMOXARIFADO AS Codigo, CD_MATERIAL AS CodigoMaterial FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE CD_MATERIAL IN ({produtos}){filiais}").ToList())
                        contexto.Execute("EXEC DBO.SP_CALCULA_ESTOQUE_ALMOXARIFADO @almoxarifado, @material", new DataParameter("almoxarifado", saldo.Codigo), new DataParameter("material", saldo.CodigoMaterial));
                    // Only rows that have a lot are taken, and each distinct lot–material pair is
                    // taken once.
                    foreach (var lote in contexto.Query<SaldoEstoque>($"SELECT DISTINCT CD_LOTE AS Codigo, CD_MATERIAL AS CodigoMaterial FROM DBO.SEL_MATERIAIS_ESTOQUE_LOTES WHERE CD_LOTE IS NOT NULL AND CD_MATERIAL IN ({produtos})").ToList())
                        contexto.Execute("EXEC DBO.SP_CALCULA_ESTOQUE_LOTES @lote, @material", new DataParameter("lote", lote.Codigo), new DataParameter("material", lote.CodigoMaterial));
                }
            });
        }

        /// <summary>
        /// One pair read from a view: Codigo holds the warehouse in the first query and the lot in
        /// the second.
        /// </summary>
        private class SaldoEstoque
        {
            public long Codigo { get; set; }
            public long CodigoMaterial { get; set; }
        }
    }
}
