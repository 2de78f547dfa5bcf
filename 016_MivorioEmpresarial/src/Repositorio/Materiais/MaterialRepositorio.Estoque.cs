/*
 * Reads a material's stock from the branch, lot and warehouse tables with parameterised SQL, each
 * method opening and disposing its own context and writing nothing. The two quantity methods sum
 * in SQL and turn the NULL a SUM over no rows gives into 0. The two row lookups return null when
 * nothing matches.
 */
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Materiais;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    /// <summary>The material's stock: by branch (TBL_MATERIAIS_ESTOQUE), warehouse (TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO) and lot (TBL_MATERIAIS_ESTOQUE_LOTES).</summary>
    public partial class MaterialRepositorio
    {
        /// <summary>The material's stock in the company's branch; 0 when it has none.</summary>
        public decimal BuscarQuantidadeDisponivel(int codigoMaterial, int codigoEmpresa, int codigoFilial)
        {
            // SUM adds every matching row, e.g. rows of 5 and 3 give 8; with no rows SUM yields
            // NULL, which is why decimal? is read and ?? turns it into 0.
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>(
                    "SELECT SUM(NR_ESTOQUE) FROM TBL_MATERIAIS_ESTOQUE WHERE CD_MATERIAL = @material AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("material", codigoMaterial), new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial))
                    .FirstOrDefault() ?? 0m;
        }

        /// <summary>The material's stock of the lot in the company's branch (entries less exits); 0 when it has none.</summary>
        public decimal ObterNumeroEstoqueLote(int codigoMaterial, int codigoLote, int codigoEmpresa, int codigoFilial)
        {
            // Entry minus exit is taken per row and then summed: rows (10, 4) and (6, 0) give 6 +
            // 6 = 12. A row whose NR_ENTRADA or NR_SAIDA is NULL makes its difference NULL, and
            // SUM skips it; exits above entries give a negative result.
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>(
                    "SELECT SUM(NR_ENTRADA - NR_SAIDA) FROM TBL_MATERIAIS_ESTOQUE_LOTES WHERE CD_MATERIAL = @material AND CD_LOTE = @lote AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("material", codigoMaterial), new DataParameter("lote", codigoLote), new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial))
                    .FirstOrDefault() ?? 0m;
        }

        /// <summary>The material's stock in the warehouse, or null when the warehouse holds none of it.</summary>
        public MaterialEstoqueAlmoxarifado ObterNumeroEstoqueMaterial(int codigoMaterial, int codigoAlmoxarifado)
        {
            // The LEFT JOIN keeps the stock row even when TBL_MATERIAIS has no matching material,
            // DescricaoMaterial then being null; NR_ESTOQUE is not filtered, so a zero-stock row
            // is still returned.
            using (var contexto = new BancoContexto())
                return contexto.Query<MaterialEstoqueAlmoxarifado>(
                    "SELECT E.CD_MATERIAL AS CodigoMaterial, M.DS_MATERIAL AS DescricaoMaterial, E.CD_ALMOXARIFADO AS CodigoAlmoxarifado, E.NR_ESTOQUE AS NumeroEstoque " +
                    "FROM TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO E LEFT JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = E.CD_MATERIAL " +
                    "WHERE E.CD_MATERIAL = @material AND E.CD_ALMOXARIFADO = @almoxarifado",
                    new DataParameter("material", codigoMaterial), new DataParameter("almoxarifado", codigoAlmoxarifado)).FirstOrDefault();
        }

        /// <summary>The warehouse, or null.</summary>
        public Almoxarifado BuscarAlmoxarifado(int codigoAlmoxarifado)
        {
            // Only the code filters, so a warehouse of any company or branch is found; the aliases
            // map the columns onto Almoxarifado's properties.
            using (var contexto = new BancoContexto())
                return contexto.Query<Almoxarifado>(
                    "SELECT CD_ALMOXARIFADO AS Codigo, DS_ALMOXARIFADO AS Descricao, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = @codigo",
                    new DataParameter("codigo", codigoAlmoxarifado)).FirstOrDefault();
        }
    }
}
