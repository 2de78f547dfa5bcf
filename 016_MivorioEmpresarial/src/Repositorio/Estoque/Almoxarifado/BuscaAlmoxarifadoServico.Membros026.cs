using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas.Estoque;

namespace Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado
{
    public partial class BuscaAlmoxarifadoServico
    {
        /// <summary>The warehouse of the code (TBL_MATERIAIS_ALMOXARIFADO), or null (also for a code that is not a number).</summary>
        public MaterialAlmoxarifado BuscarAlmoxarifado(string codigoAlmoxarifado)
        {
            if (!int.TryParse(codigoAlmoxarifado, out var codigo))
                return null;
            return _contexto.GetTable<MaterialAlmoxarifado>().FirstOrDefault(a => a.Codigo == codigo);
        }
    }
}
