/*
 * Runs the LANTENO client against a local licence server whose refusals and call log the tests
 * read. The constructor redirects the client's web service address by writing a setting found
 * through reflection. Each test then checks two things: that the refusal reaches the caller as a
 * SoapException naming the call and its argument, and that exactly one call reached the server.
 */
using System;
using System.Configuration;
using System.Text;
using System.Web.Services.Protocols;
using calviFen.LANTENO.IntegracaoCCQWS;
using nMivorio.LANTENO;
using Xunit;

namespace calviFen.Tests
{
    public class IntegracaoLantenoTests : IDisposable
    {
        readonly LantenoLicencaServer.LantenoLicencaServer servidor = new LantenoLicencaServer.LantenoLicencaServer();

        public IntegracaoLantenoTests()
        {
            // The proxy reads its address from the part's setting: point it at the stand-in.
            var settings = (ApplicationSettingsBase)typeof(WebservicesControllerService).Assembly
                .GetType("calviFen.LANTENO.Properties.Settings").GetProperty("Default").GetValue(null);
            // This must run before any IntegracaoLanteno call. The setting is named by a string,
            // and the server's BaseUrl is joined with the service path.
            settings["calviFen_LANTENO_IntegracaoCCQWS_WebservicesControllerService"] = servidor.BaseUrl + "Quantum_WS_LANTENO/WebservicesController.php";
        }

        /// <summary>
        /// xUnit creates a new instance of this class for each test, so each test gets its own
        /// server and Dispose stops it afterwards.
        /// </summary>
        public void Dispose() => servidor.Dispose();

        [Fact]
        public void ValidarLicencaEmpresa_RecusadaPeloServidor_NaoCriaNemLicencia()
        {
            IntegracaoLanteno.Inscricaofederal = "12345678000199";
            IntegracaoLanteno.Nomeempresa = "Empresa Teste";

            var ex = Assert.ThrowsAny<SoapException>(() => IntegracaoLanteno.ValidarLicencaEmpresa());

            Assert.Contains("Licença recusada: GetChaveCliente(12345678000199)", ex.Message);
            // Single also fails if any further call followed the refusal.
            var chamada = Assert.Single(servidor.Chamadas);
            Assert.Equal("GetChaveCliente", chamada.Key);
        }

        [Fact]
        public void ValidarUsuario_EnviaChaveDoClienteEProduto_EPropagaRecusa()
        {
            IntegracaoLanteno.CodigoprodutoMivorio = 7;
            IntegracaoLanteno.Login = "maria";

            var ex = Assert.ThrowsAny<SoapException>(() => IntegracaoLanteno.ValidarUsuario("42"));

            // The expected client key is the Base64 of the UTF-8 text 4200_7. That text is the
            // code "42" passed below, then 00, an underscore and the product code 7 set above.
            var chave = Convert.ToBase64String(Encoding.UTF8.GetBytes("4200_7"));
            Assert.Contains("VerificarUsuario(" + chave + ", maria)", ex.Message);
            Assert.Equal("VerificarUsuario", Assert.Single(servidor.Chamadas).Key);
        }
    }
}
