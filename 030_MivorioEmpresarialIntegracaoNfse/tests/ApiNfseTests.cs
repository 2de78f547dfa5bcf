/*
 * Exercises the NFS-e client ApiNfse against a local NfseApiServer. Batches are emitted and then
 * found again by RPS or by protocol, a note is cancelled only once, and failures come back as two
 * kinds of exception. NfseApiFixture starts one server for the test class and points the static
 * ApiNfse.UrlBase at it. As a result, every ApiNfse built without a URL talks to that server, and
 * the notes of all the tests share its state.
 */
using Mivorio.Empresarial.IntegracaoNfse;
using Mivorio.Empresarial.IntegracaoNfse.Entidades;
using Mivorio.Empresarial.IntegracaoNfse.Entidades.Cancelamento;
using Mivorio.Empresarial.IntegracaoNfse.Entidades.Consultar;
using Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao;
using Mivorio.Empresarial.IntegracaoNfse.Enums;
using Mivorio.Empresarial.IntegracaoNfse.Excecoes;
using NfseApi;
using System;
using System.Collections.Generic;
using Xunit;

namespace Mivorio.Empresarial.IntegracaoNfse.Tests
{
    public class NfseApiFixture : IDisposable
    {
        public NfseApiServer Servidor { get; } = new NfseApiServer();

        public NfseApiFixture()
        {
            ApiNfse.UrlBase = Servidor.BaseUrl;
        }

        public void Dispose() => Servidor.Dispose();
    }

    public class ApiNfseTests : IClassFixture<NfseApiFixture>
    {
        /// <summary>
        /// The fixture is only taken so that xUnit supplies the shared server; the instance itself
        /// is not needed because the URL lives in the static UrlBase.
        /// </summary>
        public ApiNfseTests(NfseApiFixture fixture)
        {
        }

        /// <summary>
        /// Builds a batch with one note per RPS number, all of series A and with the same 250
        /// service line, for the given prestador CNPJ. With no RPS numbers the batch carries no
        /// notes, and cnpj may be null.
        /// </summary>
        static NotasTransmissao Lote(string cnpj, string lote, params string[] rps)
        {
            var notas = new List<Nfse>();
            foreach (var numero in rps)
                notas.Add(new Nfse
                {
                    NumeroRps = numero,
                    Serie = "A",
                    DataEmissao = new DateTime(2026, 12, 14),
                    Servicos = new List<ServicoNfse> { new ServicoNfse { ItemListaServico = "1.07", ValorServico = 250m, Aliquota = 2m, Discriminacao = "Suporte técnico" } },
                    Tomador = new EntidadeNfse { Cpfcnpj = "11222333000181", RazaoSocial = "Tomador Ltda" }
                });
            return new NotasTransmissao
            {
                Notas = notas,
                Certificado = Convert.ToBase64String(new byte[] { 1, 2, 3 }),
                SenhaCertificado = "1234",
                CodigoIbgeCidade = 4205407,
                NumeroLote = lote,
                Homologacao = true,
                Prestador = new EntidadeNfse { Cpfcnpj = cnpj, RazaoSocial = "Prestador Ltda" }
            };
        }

        [Fact]
        public void Emitir_NumeraOsRpsEAConsultaPeloRpsAcheANota()
        {
            var api = new ApiNfse();

            // Each test emits under its own prestador CNPJ and still expects note numbers to start
            // at 1, so the expectations assume the server numbers notes per prestador; reusing a
            // CNPJ here would shift them.
            var emissao = api.Emitir(Lote("10000000000101", "7", "1", "2"));

            Assert.True(emissao.Sucesso);
            Assert.Equal("7", emissao.Dados.UltimoLote);
            Assert.Equal(new long?[] { 1, 2 }, emissao.Dados.Rps.ConvertAll(r => r.NumeroNFSe));
            Assert.All(emissao.Dados.Rps, r => Assert.Equal(StatusNfseApi.Processado, r.StatusNfse));

            // Looked up by RPS number 2 and series A, the match must be the second note of the
            // batch, with the verification code it got at emission.
            var consulta = api.Consultar(new ConsultarRps
            {
                Prestador = new EntidadeNfse { Cpfcnpj = "10000000000101" },
                IdentificacaoRps = new IdentificacaoRps { Numero = "2", Serie = "A" }
            });

            var rps = Assert.Single(consulta.Dados.Rps);
            Assert.Equal(2, rps.NumeroNFSe);
            Assert.Equal(emissao.Dados.Rps[1].CodigoVerificador, rps.CodigoVerificador);
            Assert.False(rps.Cancelado);
        }

        [Fact]
        public void Cancelar_CancelaANotaUmaVezSo()
        {
            var api = new ApiNfse();
            var emitida = api.Emitir(Lote("20000000000102", "1", "10")).Dados.Rps[0];
            var cancelamento = new NotaCancelamento
            {
                Prestador = new EntidadeNfse { Cpfcnpj = "20000000000102" },
                Certificado = "AQID",
                NumeroNota = emitida.NumeroNFSe.ToString(),
                CodigoVerificacao = emitida.CodigoVerificador,
                MotivoCancelamento = "Serviço não prestado",
                TipoCancelamento = 1
            };

            // The cancellation names the note by the number and verification code the emission
            // returned. The answer lists the note as cancelled, and a later lookup by the
            // emission's protocol agrees.
            var retorno = api.Cancelar(cancelamento);

            Assert.True(Assert.Single(retorno.Dados.Rps).Cancelado);
            var consulta = api.Consultar(new ConsultarRps { Prestador = cancelamento.Prestador, Protocolo = emitida.Protocolo });
            Assert.True(Assert.Single(consulta.Dados.Rps).Cancelado);

            // A second cancellation is refused by the server, and the client raises that refusal
            // as an ApiRetornoExcecao carrying the server's message.
            var excecao = Assert.Throws<ApiRetornoExcecao>(() => api.Cancelar(cancelamento));
            Assert.Equal("Nota 1 já cancelada.", excecao.Message);
        }

        [Fact]
        public void RespostaDeErro_ExcecaoLevaOPrimeiroEOUltimoErro()
        {
            // A batch with no prestador CNPJ, no notes and no certificate yields more than one
            // error: the exception's Message holds the first and RetornoErro holds the last.
            var lote = Lote(null, "1");
            lote.Certificado = null;

            var excecao = Assert.Throws<ApiRetornoExcecao>(() => new ApiNfse().Emitir(lote));

            Assert.Equal("Prestador sem CPF/CNPJ.", excecao.Message);
            Assert.Equal("Nenhuma nota informada.", excecao.RetornoErro);
        }

        [Fact]
        public void SemResposta_LancaApiRequisicaoExcecao()
        {
            // Nothing answers on port 1 of the loopback address, so the request fails without a
            // response and surfaces as ApiRequisicaoExcecao instead of ApiRetornoExcecao.
            var api = new ApiNfse("http://127.0.0.1:1/");

            Assert.Throws<ApiRequisicaoExcecao>(() => api.Consultar(new ConsultarRps { Protocolo = "1" }));
        }
    }
}
