/*
 * Base for the API services: it keeps the API client and the user code given to the constructor.
 * Each instance also gets its own new RepositorioBase for database access; ProcessaVenda writes
 * _codigoUsuario into its insert statements.
 */
using Mivorio.Empresarial.Repositorio;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Model
{
    public abstract class ServicoModel
    {
        protected ApiSerPro _api;

        protected RepositorioBase _repositorio = new RepositorioBase();

        protected int _codigoUsuario;

        public ServicoModel(ApiSerPro api, int codigoUsuario)
        {
            _api = api;
            _codigoUsuario = codigoUsuario;
        }
    }
}
