/*
 * Tests LoginViewModel against a schema rebuilt for each test, reading connections from a
 * temporary conexao.xml that has two entries: one names a database that does not exist and one
 * names the test database, and the password in each is encrypted with CriptografiaServico. The
 * view model receives a function that turns the chosen ConexaoConfiguracao into DataOptions, so
 * the server, database, user and password come from the file while the schema is always this
 * class's own. Users are seeded with passwords encrypted by the same service, and each test picks
 * a connection and a login before it calls Entrar.
 */
using System;
using System.IO;
using System.Threading.Tasks;
using LinqToDB;
using LinqToDB.DataProvider.PostgreSQL;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Bibliotecas.Criptografias;
using Mivorio.Empresarial.Design.ViewModels.Login;
using Mivorio.Empresarial.Entities.Configuracoes;
using Mivorio.Empresarial.Entities.Padroes.Enum;
using Mivorio.Empresarial.Entities.Usuarios;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests.Login
{
    /// <summary>
    /// The login against the user table of the local PostgreSQL test database (stubs/ADODB/testdb-setup.sh),
    /// in a schema of these tests; the connections come from a conexao.xml written for each test, and the
    /// chosen connection's server, database, user and password are what the test's connection is made of.
    /// </summary>
    public sealed class LoginViewModelTests : IDisposable
    {
        /// <summary>
        /// The constructor drops and recreates this schema for each test, working through the
        /// public search path.
        /// </summary>
        private const string Esquema = "mivorio_design_testes";
        /// <summary>
        /// A GUID gives each instance its own file, so tests never read each other's connections;
        /// Dispose deletes the file.
        /// </summary>
        private readonly string _arquivoConexoes = Path.Combine(Path.GetTempPath(), $"conexao-{Guid.NewGuid():N}.xml");
        /// <summary>
        /// One instance encrypts both the file's passwords and the seeded users' passwords.
        /// </summary>
        private readonly CriptografiaServico _criptografia = new CriptografiaServico();

        public LoginViewModelTests()
        {
            // The program's SQL names tables and columns without quotes (PostgreSQL folds them to lower case).
            PostgreSQLOptions.Default = PostgreSQLOptions.Default with { IdentifierQuoteMode = PostgreSQLIdentifierQuoteMode.None };

            // The elements s, b, u and p hold the server, database, user and encrypted password,
            // and the part of each element name after the underscore becomes the connection's
            // Nome.
            File.WriteAllText(_arquivoConexoes,
                "<?xml version=\"1.0\" encoding=\"utf-8\"?><conexoes>" +
                "<conection_Filial><s>127.0.0.1</s><b>banco_que_nao_existe</b><u>enterprise</u><p>" + _criptografia.Cifra("enterprise") + "</p></conection_Filial>" +
                "<conection_Matriz><s>127.0.0.1</s><b>enterprise</b><u>enterprise</u><p>" + _criptografia.Cifra("enterprise") + "</p></conection_Matriz>" +
                "</conexoes>");

            // Schema work runs on the public search path because this class's schema does not
            // exist yet.
            using (var contexto = new BancoContextoBase(Opcoes(new ConexaoConfiguracao { Servidor = "127.0.0.1", NomeBanco = "enterprise", NomeUsuario = "enterprise", SenhaBanco = "enterprise" }, "public")))
            {
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
                contexto.ExecutarComando($"CREATE SCHEMA {Esquema}");
            }

            // With the default esquema argument, the script and the users go into the test schema.
            using (var contexto = new BancoContextoBase(Opcoes(new ConexaoConfiguracao { Servidor = "127.0.0.1", NomeBanco = "enterprise", NomeUsuario = "enterprise", SenhaBanco = "enterprise" })))
            {
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Login", "schema.sql")));
                // The first user has every field the login later returns set, so the assertions
                // can check that each one is read; the second user is inactive.
                contexto.Insert(new Usuario { Login = "ana", Senha = _criptografia.Cifra("segredo"), Ativo = true, CodigoGrupo = 3, Administrador = true, Vendedor = true, CodigoEntidade = 40, MinimoCaracterPesqusias = 2, ImpressoraPadraoDanfe = "Danfe" });
                contexto.Insert(new Usuario { Login = "bia", Senha = _criptografia.Cifra("segredo"), Ativo = false });
            }
        }

        public void Dispose()
        {
            File.Delete(_arquivoConexoes);
            using (var contexto = new BancoContextoBase(Opcoes(new ConexaoConfiguracao { Servidor = "127.0.0.1", NomeBanco = "enterprise", NomeUsuario = "enterprise", SenhaBanco = "enterprise" }, "public")))
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
        }

        /// <summary>
        /// The search path is always this class's schema unless a caller passes another one.
        /// </summary>
        private static DataOptions Opcoes(ConexaoConfiguracao conexao, string esquema = Esquema)
        {
            return new DataOptions()
                .UseConnectionString("Npgsql", $"Server={conexao.Servidor};Port=5432;Database={conexao.NomeBanco};User Id={conexao.NomeUsuario};Password={conexao.SenhaBanco};Search Path={esquema}")
                .UseMappingSchema(Mapeamento.Esquema);
        }

        private LoginViewModel NovoLogin(string conexao, string login)
        {
            // The last argument is how the view model builds its connection: the chosen
            // ConexaoConfiguracao goes through Opcoes with this class's schema.
            var vm = new LoginViewModel(Sistema.Empresarial, "1.0.0.0", _arquivoConexoes, c => Opcoes(c));
            // Assert.Single with a predicate checks that the name occurs exactly once and returns
            // the matching connection.
            vm.ConexaoSelecionada = Assert.Single(vm.Conexoes, c => c.Nome == conexao);
            vm.Login = login;
            return vm;
        }

        [Fact]
        public async Task SenhaCertaFazOLoginComAConexaoEscolhidaEOUsuarioDaTabela()
        {
            var vm = NovoLogin("Matriz", "ana");

            Assert.True(await vm.Entrar("segredo"));

            var dados = vm.DadosLoginRealizado;
            // The connections keep the order in which they appear in the file.
            Assert.Equal(new[] { "Filial", "Matriz" }, new[] { vm.Conexoes[0].Nome, vm.Conexoes[1].Nome });
            // The login result holds the selected object itself, whose SenhaBanco has been
            // decrypted from the file.
            Assert.Same(vm.ConexaoSelecionada, dados.ConexaoConfiguracao);
            Assert.Equal("Matriz", dados.ConexaoConfiguracao.Nome);
            Assert.Equal("127.0.0.1", dados.ConexaoConfiguracao.Servidor);
            Assert.Equal("enterprise", dados.ConexaoConfiguracao.NomeBanco);
            Assert.Equal("enterprise", dados.ConexaoConfiguracao.NomeUsuario);
            Assert.Equal("enterprise", dados.ConexaoConfiguracao.SenhaBanco);

            Assert.Equal(1, dados.Usuario.Codigo);
            Assert.Equal("ana", dados.Usuario.Login);
            // The user's stored password stays encrypted in the result.
            Assert.Equal(_criptografia.Cifra("segredo"), dados.Usuario.Senha);
            Assert.Equal(3, dados.Usuario.CodigoGrupo);
            Assert.True(dados.Usuario.Administrador);
            Assert.True(dados.Usuario.Vendedor);
            Assert.Equal(40, dados.Usuario.CodigoEntidade);
            Assert.Equal(2, dados.Usuario.MinimoCaracterPesqusias);
            Assert.Equal("Danfe", dados.Usuario.ImpressoraPadraoDanfe);
            // A field left unset in the seed comes back null.
            Assert.Null(dados.Usuario.DiasLogarSistema);
        }

        [Fact]
        public async Task SenhaErradaEUsuarioInativoSaoRecusados()
        {
            var errada = NovoLogin("Matriz", "ana");
            // A wrong password is refused with the password message and leaves no login data.
            Assert.False(await errada.Entrar("outra"));
            Assert.Null(errada.DadosLoginRealizado);
            Assert.Equal("Senha inválida.", errada.Mensagem);

            var inativo = NovoLogin("Matriz", "bia");
            // An inactive user is refused with the user message even when the password is right.
            Assert.False(await inativo.Entrar("segredo"));
            Assert.Null(inativo.DadosLoginRealizado);
            Assert.Equal("Usuário não encontrado ou inativo.", inativo.Mensagem);
        }

        [Fact]
        public async Task ConexaoQueNaoAbreRecusaOLogin()
        {
            // The Filial entry names a database that does not exist, so opening the connection
            // fails before any user is checked.
            var vm = NovoLogin("Filial", "ana");

            Assert.False(await vm.Entrar("segredo"));
            Assert.Null(vm.DadosLoginRealizado);
            // Only the start of the message, which names the connection, is checked, and whatever
            // follows is not.
            Assert.StartsWith("Não foi possível conectar ao banco de dados da conexão Filial", vm.Mensagem);
        }
    }
}
