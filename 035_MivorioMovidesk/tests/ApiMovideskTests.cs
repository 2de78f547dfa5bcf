/*
 * Runs the ApiMovidesk client against an in-process MovideskApiServer, and ApiMivorioMovidesk
 * against a CanalSuporteServer, using only the clients' public calls. Each ApiMovideskTests case
 * registers people with CadastrarUsuario, then checks them through the lookup, change, delete and
 * token calls. Most failures are expected as ResponseErroException carrying the API's text, while
 * some calls are asserted to return false or null instead.
 */
using Mivorio.Movidesk.Entidades.Enumeradores;
using Mivorio.Movidesk.Exceptions;
using MovideskApi;
using System;
using System.Linq;
using Xunit;

namespace Mivorio.Movidesk.Tests
{
    public class ApiMovideskTests : IDisposable
    {
        /// <summary>
        /// xUnit creates a new instance for each test, so each test starts with an empty server of
        /// its own; the server's token "tk-1" has to match the one given to the client below.
        /// </summary>
        readonly MovideskApiServer servidor = new MovideskApiServer("tk-1");
        readonly ApiMovidesk api;

        public ApiMovideskTests()
        {
            api = new ApiMovidesk("0042", "tk-1", servidor.BaseUrl + "public/v1");
        }

        public void Dispose() => servidor.Dispose();

        [Fact]
        public void CadastrarUsuario_cria_o_cliente_que_BuscarUsuario_acha_pelo_email()
        {
            // The apostrophe in the address has to survive both registration and the lookup by
            // email.
            string id = api.CadastrarUsuario("o'neil@cliente.com.br", "Clientes");

            var pessoa = api.BuscarUsuario("o'neil@cliente.com.br");
            Assert.Equal(id, pessoa.Id);
            Assert.Equal(TipoPerfil.Cliente, pessoa.TipoPerfil);
            // The client was built with "0042", and the test expects the relationship to come back
            // as "42".
            Assert.Equal("42", pessoa.Relacionamentos.Single().Id);
            Assert.Null(api.BuscarUsuario("outro@cliente.com.br"));
        }

        [Fact]
        public void AlterarPessoa_troca_o_email_e_o_usuario()
        {
            string id = api.CadastrarUsuario("ana@cliente.com.br", "Clientes");

            Assert.True(api.AlterarPessoa(id, "ana.silva@cliente.com.br"));

            var pessoa = api.BuscarPessoaPorId(id);
            Assert.Equal("ana.silva@cliente.com.br", pessoa.NomeUsuario);
            var email = Assert.Single(pessoa.Emails);
            Assert.Equal("ana.silva@cliente.com.br", email.Descricao);
            Assert.Equal(TipoEmail.Profissional, email.TipoEmail);
            // An empty email is expected to throw, while deleting an absent person below only
            // returns false.
            Assert.Throws<ResponseErroException>(() => api.AlterarPessoa(id, ""));
        }

        [Fact]
        public void ExcluirPessoa_tira_a_pessoa_da_lista()
        {
            string a = api.CadastrarUsuario("a@cliente.com.br", "Clientes");
            string b = api.CadastrarUsuario("b@cliente.com.br", "Clientes");

            Assert.True(api.ExcluirPessoa(a));
            Assert.False(api.ExcluirPessoa(a));
            Assert.Equal(new[] { b }, api.BuscarTodosUsuarios().Select(p => p.Id));
        }

        [Fact]
        public void GerarTokenAcessoExterno_emite_token_para_usuario_cadastrado()
        {
            api.CadastrarUsuario("ana@cliente.com.br", "Clientes");

            var token = api.GerarTokenAcessoExterno("ana@cliente.com.br");

            Assert.False(string.IsNullOrEmpty(token.Token));
            Assert.True(token.DataExpiracao > DateTime.Now);
            Assert.Throws<ResponseErroException>(() => api.GerarTokenAcessoExterno("ninguem@cliente.com.br"));
        }

        [Fact]
        public void Erros_da_api_chegam_como_mensagem_legivel()
        {
            var semToken = Assert.Throws<ResponseErroException>(() =>
                new ApiMovidesk("42", "errado", servidor.BaseUrl + "public/v1").CadastrarUsuario("ana@cliente.com.br", "Clientes"));
            Assert.Equal("The token is invalid.", semToken.Message);

            var invalido = Assert.Throws<ResponseErroException>(() => api.CadastrarUsuario("ana-sem-arroba", "Clientes"));
            // The message is matched exactly, including the "emails: " prefix and the trailing
            // Environment.NewLine.
            Assert.Equal("emails: Invalid email address." + Environment.NewLine, invalido.Message);

            // With a rejected token the list call is expected to return null, while
            // CadastrarUsuario with the same token throws.
            Assert.Null(new ApiMovidesk("42", "errado", servidor.BaseUrl + "public/v1").BuscarTodosUsuarios());
            // A non-numeric first argument is expected to end in FormatException, not
            // ResponseErroException.
            Assert.Throws<FormatException>(() => new ApiMovidesk("abc", "tk-1", servidor.BaseUrl + "public/v1").CadastrarUsuario("ana@cliente.com.br", "Clientes"));
        }
    }

    public class ApiMivorioMovideskTests
    {
        /// <summary>
        /// Traced from the rows: Movidesk wins when set; without it DeskManager beats Direct when
        /// both are true; Direct alone gives Direct; with nothing set the choice falls back to CQS.
        /// </summary>
        [Theory]
        [InlineData(true, true, true, TipoAcesso.Movidesk)]
        [InlineData(false, true, true, TipoAcesso.DeskManager)]
        [InlineData(false, true, false, TipoAcesso.Direct)]
        [InlineData(false, false, false, TipoAcesso.CQS)]
        public void BuscarConfiguracaoAcesso_escolhe_o_canal_pela_prioridade(bool movidesk, bool direct, bool deskManager, TipoAcesso esperado)
        {
            using (var servidor = new CanalSuporteServer())
            {
                // The flags go in as movidesk, direct, deskManager, for client 42, the same id
                // queried on the next line.
                servidor.Liberar(5000, 42, movidesk, direct, deskManager);

                Assert.Equal(esperado, new ApiMivorioMovidesk(servidor.BaseUrl + "api").BuscarConfiguracaoAcesso(42));
            }
        }

        [Fact]
        public void BuscarConfiguracaoAcesso_de_cliente_desconhecido_lanca_ResponseErroException()
        {
            // Nothing is released on this server, so client 42 is unknown to it.
            using (var servidor = new CanalSuporteServer())
                Assert.Throws<ResponseErroException>(() => new ApiMivorioMovidesk(servidor.BaseUrl + "api").BuscarConfiguracaoAcesso(42));
        }
    }
}
