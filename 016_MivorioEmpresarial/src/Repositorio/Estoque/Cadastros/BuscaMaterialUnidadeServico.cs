/*
 * Looks up units of measure, either by the unit's own code or by following a product's
 * CodigoUnidade to its unit. Each lookup returns null when nothing matches.
 */
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;

namespace Mivorio.Empresarial.Repositorio.Estoque.Cadastros
{
    /// <summary>Units of measure (TBL_MATERIAIS_UNIDADE).</summary>
    public class BuscaMaterialUnidadeServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaMaterialUnidadeServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public MaterialUnidade BuscarMaterialUnidadeId(int codigoUnidade)
        {
            return _contexto.GetTable<MaterialUnidade>().FirstOrDefault(x => x.Codigo == codigoUnidade);
        }

        /// <summary>The unit of the given product.</summary>
        public MaterialUnidade BuscarMaterialUnidadeMaterialId(int codigoMaterial)
        {
            // Inner join: the result is null when the product does not exist or its unit code has
            // no unit row.
            return (from m in _contexto.GetTable<Material>()
                    join u in _contexto.GetTable<MaterialUnidade>() on m.CodigoUnidade equals u.Codigo
                    where m.Codigo == codigoMaterial
                    select u).FirstOrDefault();
        }
    }
}
