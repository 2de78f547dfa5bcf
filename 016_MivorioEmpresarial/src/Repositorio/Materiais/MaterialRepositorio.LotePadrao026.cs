/*
 * Looks up a material's default lot for one branch.
 */
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Materiais;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    public partial class MaterialRepositorio
    {
        /// <summary>The material's default lot in the branch (TBL_MATERIAIS_LOTE_PADRAO_FILIAL), or null.</summary>
        public LotePadraoFilialMaterial BuscarLotePadraoFilialMaterial(int codigoMaterial, int codigoFilial, int codigoEmpresa)
        {
            // CodigoEmpresa is echoed from the parameter, not read from the table, which is
            // filtered by material and branch only; TOP 1 has no ORDER BY, so with several rows
            // whichever comes first is taken.
            using (var contexto = new BancoContexto())
                return contexto.Query<LotePadraoFilialMaterial>(
                    "SELECT TOP 1 @empresa AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, CD_MATERIAL AS CodigoMaterial, CD_LOTE AS CodigoLote FROM TBL_MATERIAIS_LOTE_PADRAO_FILIAL WHERE CD_MATERIAL = @material AND CD_FILIAL = @filial",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("material", codigoMaterial), new DataParameter("filial", codigoFilial)).FirstOrDefault();
        }
    }
}
