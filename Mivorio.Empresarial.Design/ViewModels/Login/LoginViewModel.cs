using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Xml;
using Caliburn.Micro;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Bibliotecas.Criptografias;
using Mivorio.Empresarial.Entities.Configuracoes;
using Mivorio.Empresarial.Entities.Padroes.Enum;
using Mivorio.Empresarial.Entities.Usuarios;

namespace Mivorio.Empresarial.Design.ViewModels.Login
{
    /// <summary>
    /// The program's login (026 frm_Principal.ChamarTelaLogin): the user picks one of the connections of
    /// conexao.xml, beside the program, and types login and password; the user is looked up among the
    /// active users of that database (TBL_USUARIOS.DS_LOGIN, X_ATIVO) and the typed password, ciphered with
    /// CriptografiaServico.Cifra, must equal DS_SENHA, as the program's other password checks do. Then
    /// DadosLoginRealizado holds the connection and the user, and the screen closes; it stays Nothing when
    /// the user gives up.
    /// </summary>
    public class LoginViewModel : Screen
    {
        /// <summary>The element name prefix of a connection in conexao.xml (conection_Nome).</summary>
        private const string PrefixoConexao = "conection_";

        private readonly Func<ConexaoConfiguracao, DataOptions> _opcoesConexao;
        private ConexaoConfiguracao _conexaoSelecionada;
        private string _login;
        private string _mensagem;

        public LoginViewModel(Sistema sistema, string versao)
            : this(sistema, versao, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "conexao.xml"), OpcoesSqlServer)
        {
        }

        internal LoginViewModel(Sistema sistema, string versao, string arquivoConexoes, Func<ConexaoConfiguracao, DataOptions> opcoesConexao)
        {
            Sistema = sistema;
            Versao = versao;
            _opcoesConexao = opcoesConexao;
            DisplayName = $"Login - {sistema} {versao}";
            Conexoes = LerConexoes(arquivoConexoes);
            _conexaoSelecionada = Conexoes.FirstOrDefault();
        }

        public Sistema Sistema { get; }

        public string Versao { get; }

        public IReadOnlyList<ConexaoConfiguracao> Conexoes { get; }

        public ConexaoConfiguracao ConexaoSelecionada
        {
            get => _conexaoSelecionada;
            set => Set(ref _conexaoSelecionada, value);
        }

        public string Login
        {
            get => _login;
            set => Set(ref _login, value);
        }

        public string Mensagem
        {
            get => _mensagem;
            private set => Set(ref _mensagem, value);
        }

        /// <summary>Set by a successful login; Nothing while none was made.</summary>
        public DadosLogin DadosLoginRealizado { get; private set; }

        /// <summary>
        /// Checks the login and password on the chosen connection; on success fills DadosLoginRealizado and
        /// closes the screen, else says why in Mensagem. Returns whether the login was made.
        /// </summary>
        public async Task<bool> Entrar(string senha)
        {
            Mensagem = null;

            if (ConexaoSelecionada == null)
            {
                Mensagem = "Selecione a conexão.";
                return false;
            }

            if (string.IsNullOrWhiteSpace(Login))
            {
                Mensagem = "Informe o usuário.";
                return false;
            }

            Usuario usuario;
            try
            {
                using (var contexto = new BancoContextoBase(_opcoesConexao(ConexaoSelecionada)))
                {
                    var login = Login.Trim();
                    usuario = contexto.GetTable<Usuario>().FirstOrDefault(u => u.Login == login && u.Ativo);
                }
            }
            catch (Exception ex)
            {
                Mensagem = $"Não foi possível conectar ao banco de dados da conexão {ConexaoSelecionada.Nome}: {ex.Message}";
                return false;
            }

            if (usuario == null)
            {
                Mensagem = "Usuário não encontrado ou inativo.";
                return false;
            }

            if ((usuario.Senha ?? "") != new CriptografiaServico().Cifra(senha ?? ""))
            {
                Mensagem = "Senha inválida.";
                return false;
            }

            DadosLoginRealizado = new DadosLogin { ConexaoConfiguracao = ConexaoSelecionada, Usuario = usuario };
            await TryCloseAsync(true);
            return true;
        }

        /// <summary>Gives up the login: the screen closes with DadosLoginRealizado left Nothing.</summary>
        public Task Cancelar()
        {
            return TryCloseAsync(false);
        }

        /// <summary>
        /// The connections of conexao.xml: each element named conection_Nome holds, in this order, the
        /// server, the database, the database user and the password ciphered with CriptografiaServico (the
        /// file the program's companion nMivorioPDVPAFValidacoes reads too). No file gives no connection.
        /// </summary>
        private static IReadOnlyList<ConexaoConfiguracao> LerConexoes(string arquivo)
        {
            var conexoes = new List<ConexaoConfiguracao>();
            if (!File.Exists(arquivo))
                return conexoes;

            var documento = new XmlDocument();
            documento.Load(arquivo);
            var criptografia = new CriptografiaServico();

            foreach (XmlElement no in documento.SelectNodes($"//*[starts-with(name(), '{PrefixoConexao}')]"))
            {
                var campos = no.ChildNodes.OfType<XmlElement>().Select(x => x.InnerText.Trim()).ToList();
                if (campos.Count < 4)
                    continue;

                conexoes.Add(new ConexaoConfiguracao
                {
                    Nome = no.Name.Substring(PrefixoConexao.Length),
                    Servidor = campos[0],
                    NomeBanco = campos[1],
                    NomeUsuario = campos[2],
                    SenhaBanco = criptografia.Decifra(campos[3])
                });
            }

            return conexoes;
        }

        /// <summary>The program's database is SQL Server, reached with the connection's own server, database and user.</summary>
        private static DataOptions OpcoesSqlServer(ConexaoConfiguracao conexao)
        {
            var stringConexao = new SqlConnectionStringBuilder
            {
                DataSource = conexao.Servidor,
                InitialCatalog = conexao.NomeBanco,
                UserID = conexao.NomeUsuario,
                Password = conexao.SenhaBanco
            };
            return new DataOptions().UseConnectionString(ProviderName.SqlServer, stringConexao.ConnectionString).UseMappingSchema(Mapeamento.Esquema);
        }
    }
}
