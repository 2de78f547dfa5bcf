using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.ServerApp
{
    /// <summary>The server application's settings (TBL_CONFIGURACOES_SERVER_APP) the invoice's POS authorisation check reads.</summary>
    public class ConfiguracaoServerApp
    {
        public int? CodigoSerie { get; set; }
        public string SerieCertificado { get; set; }
    }

    public class BuscarServerAppServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarServerAppServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The settings' row (the invoice series CD_SERIE and the certificate's serial DS_SERIE_CERTIFICADO), or null.</summary>
        public ConfiguracaoServerApp ObterConfiguracaoServerApp()
        {
            return _contexto.Query<ConfiguracaoServerApp>("SELECT TOP 1 CD_SERIE AS CodigoSerie, DS_SERIE_CERTIFICADO AS SerieCertificado FROM TBL_CONFIGURACOES_SERVER_APP").FirstOrDefault();
        }
    }
}
