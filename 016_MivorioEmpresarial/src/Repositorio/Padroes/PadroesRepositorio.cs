using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Padroes;

namespace Mivorio.Empresarial.Repositorio.Padroes
{
    /// <summary>The system's default settings (TBL_CONFIGURACOES_PADRAO_SISTEMA) the login and the other-notes screen load.</summary>
    public class PadroesRepositorio
    {
        public PadroesRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The settings row, or null when the table has none.</summary>
        public ConfiguracoesPadraoSistema ObterConfiguracoesPadraoSistema()
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracoesPadraoSistema>().FirstOrDefault();
        }

        /// <summary>The licence row (the first by CD_ID, as the main window reads it); an empty one when the table has none.</summary>
        public ConfiguracoesPersonalizacao ObterConfiguracoesPersonalizacao()
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracoesPersonalizacao>().OrderBy(c => c.Codigo).FirstOrDefault() ?? new ConfiguracoesPersonalizacao();
        }
    }
}
