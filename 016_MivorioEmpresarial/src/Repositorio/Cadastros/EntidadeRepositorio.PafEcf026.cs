using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Cadastros
{
    public partial class EntidadeRepositorio
    {
        /// <summary>The PAF-ECF configuration code of the state (TBL_CONFIGURACOES_PAF_ECF by DS_UF); 0 when the state has none.</summary>
        public int ObterCodigoConfiguracaoPafEcPorEstado(string uf)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT TOP 1 CD_CONFIGURACAO FROM TBL_CONFIGURACOES_PAF_ECF WHERE DS_UF = @uf", new DataParameter("uf", uf)).FirstOrDefault() ?? 0;
        }
    }
}
