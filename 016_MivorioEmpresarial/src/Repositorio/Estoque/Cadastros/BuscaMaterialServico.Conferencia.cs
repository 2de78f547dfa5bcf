using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Estoque.Cadastros
{
    /// <summary>The product lookup of the invoice's product check, by the code or barcode the user types or scans.</summary>
    public partial class BuscaMaterialServico
    {
        /// <summary>The products whose code (CD_MATERIAL, when the text is a number) or barcode (CD_CODBARRA) is the text; none for a blank text.</summary>
        public List<Material> BuscarMateriais(string codigoOuCodigoBarras)
        {
            var texto = (codigoOuCodigoBarras ?? "").Trim();
            if (texto == "")
                return new List<Material>();
            var codigo = int.TryParse(texto, out var numero) ? numero : (int?)null;
            return _contexto.GetTable<Material>()
                .Where(m => (codigo != null && m.Codigo == codigo.Value) || m.CodigoCodigoBarra == texto)
                .OrderBy(m => m.Codigo).ToList();
        }
    }
}
