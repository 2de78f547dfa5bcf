using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
{
    /// <summary>The state lookups the prescription screen calls.</summary>
    public partial class EmpresaRepositorio
    {
        /// <summary>The code (CD_ESTADO) of the state with the abbreviation (DS_UF), which leads a prescription's number; 0 when unknown.</summary>
        public int BuscarCodigoUf(string uf)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT CD_ESTADO FROM TBL_ENDERECO_ESTADOS WHERE DS_UF = @uf",
                    new DataParameter("uf", (uf ?? "").Trim())).FirstOrDefault() ?? 0;
        }
    }
}
