using System;
using System.Configuration;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Usuarios;
using Mivorio.Movidesk;
using Mivorio.Movidesk.Entidades.Enumeradores;
using ResponseErroException = Mivorio.SuporteOnline.Exceptions.ResponseErroException;

namespace Mivorio.Empresarial.Negocios.Integracoes.Movidesk
{
    /// <summary>The address the support menu opens for a user.</summary>
    public class AcessoSuporteOnline
    {
        public TipoAcesso TipoAcesso { get; set; }
        public string Url { get; set; }
    }

    /// <summary>
    /// Online support of the main window's help menu: asks the vendor service (035 ApiMivorioMovidesk) which channel the
    /// customer id may use and, for the helpdesk, logs the user in with an external token (035 ApiMovidesk; its token and
    /// address in the appSettings "TokenMovidesk" / "UrlMovidesk", the other channels' pages in "UrlSuporteDirect",
    /// "UrlSuporteDeskManager" and "UrlSuporteCqs"). The clients' errors come back as the program's ResponseErroException.
    /// </summary>
    public class SuporteOnlineServico
    {
        private readonly string _idMivorio;

        public SuporteOnlineServico(string idMivorio)
        {
            _idMivorio = idMivorio;
        }

        public AcessoSuporteOnline BuscarUsuarioMivorioId(Usuario usuario, string idMivorio)
        {
            try
            {
                var id = string.IsNullOrWhiteSpace(idMivorio) ? _idMivorio : idMivorio;
                var acesso = new AcessoSuporteOnline { TipoAcesso = new ApiMivorioMovidesk().BuscarConfiguracaoAcesso(int.Parse(id)) };
                switch (acesso.TipoAcesso)
                {
                    case TipoAcesso.Movidesk:
                        var api = new ApiMovidesk(id, ConfigurationManager.AppSettings["TokenMovidesk"]);
                        var email = EmailUsuario(usuario);
                        if (api.BuscarUsuario(email) == null)
                            api.CadastrarUsuario(email, "Cliente");
                        var token = api.GerarTokenAcessoExterno(email);
                        acesso.Url = $"{ConfigurationManager.AppSettings["UrlMovidesk"]}/Account/Login?token={token?.Token}";
                        break;
                    case TipoAcesso.Direct:
                        acesso.Url = ConfigurationManager.AppSettings["UrlSuporteDirect"];
                        break;
                    case TipoAcesso.DeskManager:
                        acesso.Url = ConfigurationManager.AppSettings["UrlSuporteDeskManager"];
                        break;
                    default:
                        acesso.Url = ConfigurationManager.AppSettings["UrlSuporteCqs"];
                        break;
                }
                return acesso;
            }
            catch (Mivorio.Movidesk.Exceptions.ResponseErroException ex)
            {
                throw new ResponseErroException(ex.Message);
            }
        }

        /// <summary>The user's e-mail (TBL_USUARIOS.DS_EMAIL), else the login.</summary>
        private static string EmailUsuario(Usuario usuario)
        {
            using (var contexto = new BancoContexto())
            {
                var email = contexto.Consultar<string>("SELECT DS_EMAIL FROM TBL_USUARIOS WHERE CD_CODUSUARIO = @codigo",
                    new DataParameter("codigo", usuario.Codigo)).FirstOrDefault();
                return string.IsNullOrWhiteSpace(email) ? usuario.Login : email.Trim();
            }
        }
    }
}
