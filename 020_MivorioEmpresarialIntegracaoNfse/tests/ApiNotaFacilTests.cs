/*
 * Runs ApiNotaFacil against an in-process NotaFacilApiServer that accepts one secret key. The
 * class fixture starts that server once for all tests in the class and sets the key as
 * LoginEnvio's default. Each test passes its own company code to the shared server. The tests
 * cover saving, issuing, searching and cancelling an invoice, a refused login, and a host that
 * never answers.
 */
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Api;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Login;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal.Enum;
using NotaFacilApi;
using System;
using Xunit;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Tests
{
    public class NotaFacilFixture : IDisposable
    {
        public const string Chave = "chave-do-integrador";

        public NotaFacilApiServer Servidor { get; } = new NotaFacilApiServer(Chave);

        public NotaFacilFixture()
        {
            // ChaveSecretaPadrao is static and is the initial value of each new LoginEnvio. It
            // must therefore be set before any LoginEnvio is created, and it stays set for the
            // rest of the run.
            LoginEnvio.ChaveSecretaPadrao = Chave;
        }

        public void Dispose() => Servidor.Dispose();
    }

    public class ApiNotaFacilTests : IClassFixture<NotaFacilFixture>
    {
        readonly NotaFacilApiServer servidor;

        public ApiNotaFacilTests(NotaFacilFixture fixture)
        {
            servidor = fixture.Servidor;
        }

        [Fact]
        public void EmitirNota_CadastradaEEmitidaEABuscaPorIdAAcha()
        {
            var api = new ApiNotaFacil(servidor.BaseUrl, "empresa-1");

            // The saved invoice comes back with status Cadastrada and the service's id; the issue,
            // search and cancel calls then name the invoice by that id.
            var cadastrada = api.CadastrarNota(new NotaFiscalEnvio { NumeroRps = "15", ValorServicos = 320.50m }, "empresa-1");
            Assert.True(cadastrada.Success);
            Assert.Equal(StatusRetorno.Cadastrada, cadastrada.DadosNotaFiscal.Status);

            var emitida = api.EmitirNota(new NotaFiscalEmissao { Id = cadastrada.DadosNotaFiscal.Id }, "empresa-1");
            Assert.True(emitida.Success);
            Assert.Equal(StatusRetorno.Emitido, emitida.DadosNotaFiscal.Status);

            var buscada = api.BuscarNotaPorId(cadastrada.DadosNotaFiscal.Id, "empresa-1").DadosNotaFiscal;
            Assert.Equal(StatusRetorno.Emitido, buscada.Status);
            Assert.Equal("15", buscada.NumeroRps);
            Assert.Equal(320.50m, buscada.ValorServicos);
            // The search must return the same NFS-e number the issue call assigned, along with the
            // RPS number and value that were saved.
            Assert.Equal(emitida.DadosNotaFiscal.NumeroNfse, buscada.NumeroNfse);
        }

        [Fact]
        public void CancelarNota_SoANotaEmitidaECancelada()
        {
            var api = new ApiNotaFacil(servidor.BaseUrl, "empresa-2");
            var id = api.CadastrarNota(new NotaFiscalEnvio { NumeroRps = "1", ValorServicos = 90m }, "empresa-2").DadosNotaFiscal.Id;
            var cancelamento = new NotaFiscalCancelamento { Id = id, Motivo = "Serviço não prestado" };

            // An error status comes back as a result, not as an exception.
            var recusado = api.CancelarNota(cancelamento, "empresa-2");
            Assert.False(recusado.Success);
            Assert.Null(recusado.DadosNotaFiscal);
            // Cancelling before the invoice is issued is refused. The result has Success false and
            // no data, and the service's reason is in Mensagem.
            Assert.Equal("Só uma nota emitida pode ser cancelada.", recusado.Mensagem);

            api.EmitirNota(new NotaFiscalEmissao { Id = id }, "empresa-2");
            // After the issue call, the same cancel request succeeds, and a fresh search confirms
            // the stored status changed.
            var cancelada = api.CancelarNota(cancelamento, "empresa-2");

            Assert.True(cancelada.Success);
            Assert.Equal(StatusRetorno.Cancelado, cancelada.DadosNotaFiscal.Status);
            Assert.Equal(StatusRetorno.Cancelado, api.BuscarNotaPorId(id, "empresa-2").DadosNotaFiscal.Status);
        }

        [Fact]
        public void LoginRecusado_ChamadasSeguintesSaoRecusadas()
        {
            // This server expects a different key, so the fixture's key is refused at login.
            using (var outroServidor = new NotaFacilApiServer("outra-chave"))
            {
                var api = new ApiNotaFacil(outroServidor.BaseUrl, "empresa-3");

                var retorno = api.CadastrarNota(new NotaFiscalEnvio { NumeroRps = "1", ValorServicos = 10m }, "empresa-3");

                // The constructor does not throw here; the call made after the refused login comes
                // back as a failed result with no data.
                Assert.False(retorno.Success);
                Assert.Null(retorno.DadosNotaFiscal);
            }
        }

        [Fact]
        public void SemResposta_ConstrutorLancaExcecao()
        {
            // Nothing listens on loopback port 1, so no HTTP response arrives and the constructor
            // itself throws. Assert.Throws demands exactly Exception, not a subclass.
            var excecao = Assert.Throws<Exception>(() => new ApiNotaFacil("http://127.0.0.1:1/", "empresa-4"));

            Assert.Equal("Não foi possível realizar a conexão com a Api.", excecao.Message);
        }
    }
}
