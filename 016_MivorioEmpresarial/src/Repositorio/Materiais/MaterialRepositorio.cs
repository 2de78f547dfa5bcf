using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Materiais;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    /// <summary>The materials (TBL_MATERIAIS) as the sales and stock screens read them.</summary>
    public partial class MaterialRepositorio
    {
        /// <summary>The callers hand in the program's repository; the rows are read through the data
        /// context on the program's connection entry, with the values as parameters.</summary>
        public MaterialRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The material with the code, or null.</summary>
        public Material BuscarMaterial(long codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Material>().FirstOrDefault(m => m.Codigo == codigoMaterial);
        }

        /// <summary>
        /// The material's current average cost in the branch: that of its latest cost movement
        /// (TBL_MATERIAIS_KARDEX_CUSTO by CD_CONTADOR, as 026's stock reports read it); 0 when it has none.
        /// </summary>
        public decimal BuscarCustoMedioMaterial(int codigoMaterial, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>(
                    "SELECT VL_CUSTO_MEDIO FROM TBL_MATERIAIS_KARDEX_CUSTO WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial AND CD_MATERIAL = @material AND CD_CONTADOR > 0 ORDER BY CD_CONTADOR DESC",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial), new DataParameter("material", codigoMaterial))
                    .FirstOrDefault() ?? 0m;
        }
    }
}
