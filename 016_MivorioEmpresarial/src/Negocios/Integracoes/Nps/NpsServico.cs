using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using LinqToDB;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Integracoes.Nps;
using Mivorio.Empresarial.IntegracaoNps.Api;
using Mivorio.Empresarial.IntegracaoNps.Entidades;

namespace Mivorio.Empresarial.Negocios.Integracoes.Nps
{
    /// <summary>
    /// The NPS surveys of the logged-in user (019's ApiRequisicoes): the surveys open for the product, and
    /// the answer link of the first one the user has not put off in this session. The service's address is
    /// the "UrlApiNps" entry of the program's appSettings.
    /// </summary>
    public class NpsServico
    {
        [Table("TBL_USUARIOS")]
        internal class UsuarioEmail
        {
            [Column("CD_CODUSUARIO")]
            public int Codigo { get; set; }

            [Column("DS_EMAIL")]
            public string Email { get; set; }
        }

        /// <summary>The survey service's address.</summary>
        public static string UrlApi { get; set; } = ConfigurationManager.AppSettings["UrlApiNps"];

        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoUsuario;
        private readonly HashSet<int> _adiados = new HashSet<int>();
        private List<FormularioRetorno> _formularios = new List<FormularioRetorno>();

        public NpsServico(IRepositorioBase repositorio, int codigoUsuario)
        {
            _repositorio = repositorio;
            _codigoUsuario = codigoUsuario;
        }

        /// <summary>Reads the surveys of the product open to the user now.</summary>
        public void BuscarFormularios(int codigoProduto)
        {
            var retorno = Api().BuscarFormularioDisponiveis(codigoProduto, _codigoUsuario.ToString());
            _formularios = Dados(retorno) ?? new List<FormularioRetorno>();
        }

        /// <summary>
        /// The first survey read by BuscarFormularios that the user has not put off, with the user's
        /// answer link; surveys the service no longer gives a link for are passed over. Null when none.
        /// </summary>
        public NpsApi BuscarNpsDisponivel()
        {
            var formularios = _formularios.Where(f => !_adiados.Contains(f.Codigo)).ToList();
            if (formularios.Count == 0)
                return null;

            string email;
            using (var contexto = new BancoContexto())
                email = contexto.GetTable<UsuarioEmail>().Where(x => x.Codigo == _codigoUsuario).Select(x => x.Email).FirstOrDefault();

            var api = Api();
            foreach (var formulario in formularios)
            {
                var retorno = api.BuscarUrlFormulario(new FormularioEnvio { Email = email, TokenInicial = formulario.TokenInicial });
                if (retorno == null)
                    throw new ApiExcecao("Não foi possível realizar a conexão com a api Nps");
                if (retorno.Sucesso && !string.IsNullOrEmpty(retorno.Data))
                    return new NpsApi { Codigo = formulario.Codigo, Titulo = formulario.Titulo, TokenInicial = formulario.TokenInicial, UrlFormulario = retorno.Data };
            }
            return null;
        }

        /// <summary>Puts the survey off ("informar depois"): it is not offered again in this session.</summary>
        public void AtualizarNps(NpsApi nps)
        {
            _adiados.Add(nps.Codigo);
        }

        private static ApiRequisicoes Api()
        {
            if (string.IsNullOrWhiteSpace(UrlApi))
                throw new ApiExcecao("Endereço da api Nps não configurado (UrlApiNps).");
            return new ApiRequisicoes(UrlApi);
        }

        // An empty answer (no connection) or a failure with messages is the service's error.
        private static T Dados<T>(RetornoRequisicao<T> retorno)
        {
            if (retorno == null)
                throw new ApiExcecao("Não foi possível realizar a conexão com a api Nps");
            if (!retorno.Sucesso)
                throw new ApiExcecao(string.Join(",", retorno.Mensagens ?? new List<string>()));
            return retorno.Data;
        }
    }
}
