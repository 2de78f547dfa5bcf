/*
 * Exercises the tax-document client ApiTalsaRo and the Florianópolis login class against local
 * test servers whose addresses are written into Settings.Default. xUnit builds a new instance for
 * each test. Each time, the constructor starts a fresh TalsaRoApiServer, points ApiUrlProducao and
 * ApiKey at it and registers Joinville with two versions, and Dispose stops the server. The NFS-e
 * tests first register a customer without credentials and take the first version id. They then
 * build an authenticated client from the keys that registration returned. The tests cover
 * registration and lookups, the emit, consult and cancel cycle with token reuse, failures
 * surfacing as exceptions, and portal logins.
 */
using Mivorio.Empresarial.TalsaRo;
using Mivorio.Empresarial.TalsaRo.Api;
using Mivorio.Empresarial.TalsaRo.Api.Enums;
using Mivorio.Empresarial.TalsaRo.Classe;
using Mivorio.Empresarial.TalsaRo.Entidades.Autenticacao;
using Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico;
using Mivorio.Empresarial.TalsaRo.Entidades.Municipio.Florianopolis;
using Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico;
using Mivorio.Empresarial.TalsaRo.Properties;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using TalsaRoApi;
using Xunit;

namespace MivorioEmpresarialTalsaRo.Tests
{
    // One class: the settings are process-wide, so these tests must not run side by side.
    public class ApiTalsaRoTests : IDisposable
    {
        /// <summary>
        /// The same key is given to the server and to Settings.Default, so the key the client sends
        /// is the one the server expects.
        /// </summary>
        const string ChaveApi = "chave-api-teste";
        /// <summary>
        /// The IBGE code the municipality is registered under; every note's CodigoIbgeCidade uses
        /// it, and the municipality lookup must return it.
        /// </summary>
        const int Joinville = 4209102;
        /// <summary>
        /// Field initializers run before the constructor body, so BaseUrl already exists when the
        /// settings are written.
        /// </summary>
        readonly TalsaRoApiServer servidor = new TalsaRoApiServer(ChaveApi);

        public ApiTalsaRoTests()
        {
            // These writes change the values in memory for the rest of the process. The next
            // test's constructor writes them again, which undoes the dead address set at the end
            // of FalhasViramExcecoes.
            Settings.Default["ApiUrlProducao"] = servidor.BaseUrl;
            Settings.Default["ApiKey"] = ChaveApi;
            // The two version descriptions are registered in the order that
            // FilialCadastradaComVersoesEMunicipio expects them back. The numeric and boolean
            // arguments are not checked by any assertion.
            servidor.CadastrarMunicipio(Joinville, "Joinville", 24, false, "ABRASF 2.04", "Nacional 1.00");
        }

        /// <summary>
        /// Stops only the server that this instance started.
        /// </summary>
        public void Dispose() => servidor.Dispose();

        /// <summary>
        /// All three credential parts are null. Customer registration and catalogue queries work
        /// without them, but InserirNotaFila rejects this client before sending anything.
        /// </summary>
        static ApiTalsaRo SemCredenciais() => new ApiTalsaRo(new Autenticacao(null, null, null));

        /// <summary>
        /// Builds one lot holding one note. The tests vary only the service and the RPS number, so
        /// calls with the same RPS address the same note.
        /// </summary>
        static FilaDto Fila(ServicoEnum servico, decimal versao, string rps) => new FilaDto
        {
            InscricaoFederalCertificado = "12345678000195",
            Sistema = SistemaEnum.Nfse,
            Servico = servico,
            VersaoId = versao,
            Nfse = new List<NotaFiscalServicoDto>
            {
                new NotaFiscalServicoDto
                {
                    NumeroLote = "7",
                    CodigoIbgeCidade = Joinville,
                    Prestador = new Prestador { CpfCnpj = "12345678000195", RazaoSocial = "Empresa Teste" },
                    Notas = new List<Nota> { new Nota { Serie = "1", NumeroRps = rps, ValorTotalNota = "100.00" } }
                }
            }
        };

        [Fact]
        public async Task FilialCadastradaComVersoesEMunicipio()
        {
            var api = SemCredenciais();

            var cliente = await api.InserirCliente("Empresa Teste", "12345678000195");
            Assert.False(string.IsNullOrEmpty(cliente.ChaveSecreta));
            Assert.False(string.IsNullOrEmpty(cliente.ChaveConsumidor));
            // A later lookup by the same CNPJ returns the secret handed out at registration.
            Assert.Equal(cliente.ChaveSecreta, (await api.ConsultarCliente("12345678000195")).ChaveSecreta);

            var versoes = await api.ObterVersoesDisponivel(Joinville);
            // Assert.Equal on sequences compares element by element, so the versions must come
            // back in registration order.
            Assert.Equal(new[] { "ABRASF 2.04", "Nacional 1.00" }, versoes.Select(v => v.Descricao));

            var municipio = await api.ConsultarMunicipioEmissao(Joinville.ToString());
            Assert.Equal("Joinville", municipio.Descricao);
            Assert.Equal(Joinville, municipio.CodigoIbge);
        }

        [Fact]
        public async Task NfseEmitidaConsultadaECancelada()
        {
            var cliente = await SemCredenciais().InserirCliente("Empresa Teste", "12345678000195");
            // Index 0 is ABRASF 2.04, the first version registered in the constructor.
            var versao = (await SemCredenciais().ObterVersoesDisponivel(Joinville))[0].Id;
            var api = new ApiTalsaRo(new Autenticacao(cliente.InscricaoFederal, cliente.ChaveSecreta, cliente.ChaveConsumidor));

            var emitida = await api.InserirNotaFila(Fila(ServicoEnum.Emitir, versao, "15"));
            // The first note emitted for this customer gets number 1.
            Assert.Equal("1", emitida.NumeroNota);
            Assert.Equal((int)StatusRetornoFilaEnum.Emitir, emitida.Status);
            Assert.False(string.IsNullOrEmpty(emitida.Protocolo));

            // Consulting with the same RPS returns the number and protocol that were assigned at
            // emission.
            var consultada = await api.InserirNotaFila(Fila(ServicoEnum.Consultar, versao, "15"));
            Assert.Equal(emitida.NumeroNota, consultada.NumeroNota);
            Assert.Equal(emitida.Protocolo, consultada.Protocolo);

            var cancelada = await api.InserirNotaFila(Fila(ServicoEnum.Cancelar, versao, "15"));
            Assert.Equal((int)StatusRetornoFilaEnum.Cancelada, cancelada.Status);

            // The token is fetched once and reused while it is valid.
            Assert.Equal(1, servidor.TokensEmitidos);
        }

        [Fact]
        public async Task FalhasViramExcecoes()
        {
            var cliente = await SemCredenciais().InserirCliente("Empresa Teste", "12345678000195");
            var versao = (await SemCredenciais().ObterVersoesDisponivel(Joinville))[0].Id;
            var api = new ApiTalsaRo(new Autenticacao(cliente.InscricaoFederal, cliente.ChaveSecreta, cliente.ChaveConsumidor));
            // Emits RPS 20 once, so the identical emission below is a duplicate.
            await api.InserirNotaFila(Fila(ServicoEnum.Emitir, versao, "20"));

            // A failure the service reports carries its messages.
            var repetida = await Assert.ThrowsAsync<ApiTalsaRoExcecao>(() => api.InserirNotaFila(Fila(ServicoEnum.Emitir, versao, "20")));
            // The exception message is the service's own text, naming the RPS, the series and the
            // note already issued.
            Assert.Equal("RPS 20 série 1 já enviado (nota 1).", repetida.Message);

            // Same customer and consumer key, but the wrong secret.
            var chaveErrada = new ApiTalsaRo(new Autenticacao(cliente.InscricaoFederal, "outra", cliente.ChaveConsumidor));
            var recusada = await Assert.ThrowsAsync<ApiTalsaRoExcecao>(() => chaveErrada.InserirNotaFila(Fila(ServicoEnum.Consultar, versao, "20")));
            Assert.Equal("Credenciais inválidas.", recusada.Message);

            // Missing credentials stop before any request.
            var incompleta = await Assert.ThrowsAsync<ApiTalsaRoExcecao>(() => SemCredenciais().InserirNotaFila(Fila(ServicoEnum.Consultar, versao, "20")));
            // StartsWith leaves unchecked anything the client appends after this prefix.
            Assert.StartsWith("Informações para autenticação inválidas!", incompleta.Message);

            string semServidor;
            // The server is disposed as soon as its address is taken, so nothing answers there and
            // the request cannot connect. The expected type is ApiIndisponivelExcecao, not
            // ApiTalsaRoExcecao.
            using (var fechado = new TalsaRoApiServer(ChaveApi)) semServidor = fechado.BaseUrl;
            Settings.Default["ApiUrlProducao"] = semServidor;
            await Assert.ThrowsAsync<ApiIndisponivelExcecao>(() => SemCredenciais().ConsultarCliente("12345678000195"));
        }

        [Fact]
        public void LoginNoPortalDeFlorianopolis()
        {
            using (var portal = new NfseFlorianopolisServer())
            {
                portal.CadastrarUsuario("prestador01", "s3nh@");
                // Stored without the trailing slash, matching how the default setting values are
                // written.
                Settings.Default["UrlNfseFlorianopolisHomologacao"] = portal.BaseUrl.TrimEnd('/');
                var login = new NfseFlorianopolis();

                // GetToken returns different types for success and refusal, so callers must check
                // the runtime type.
                var token = Assert.IsType<TokenDTo>(login.GetToken("prestador01", "s3nh@", 2));
                Assert.False(string.IsNullOrEmpty(token.AccessToken));
                Assert.Equal(3600, token.ExpiresIn);

                // The error fields follow the OAuth 2.0 invalid_grant error response.
                var recusa = Assert.IsType<InvalidTokenDTo>(login.GetToken("prestador01", "errada", 2));
                Assert.Equal("invalid_grant", recusa.Error);
                Assert.Equal("Bad credentials", recusa.ErrorDescription);
            }
        }
    }
}
