using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.ConfiguracoesEmpresa;

namespace Mivorio.Empresarial.Negocios.Configuracoes
{
    /// <summary>The technical notes a user marked as read (TBL_NOTAS_TECNICAS_LIDAS).</summary>
    public class ConfiguracaoNotaTecnicaServico
    {
        private readonly IRepositorioBase _repositorio;

        public ConfiguracaoNotaTecnicaServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>Records the reading (a second reading of the same note by the user updates it).</summary>
        public void Inserir(NotaTecnicaLida notaTecnica)
        {
            using (var contexto = new BancoContexto())
                contexto.InserirOuAtualizarObjeto(notaTecnica);
        }
    }
}
