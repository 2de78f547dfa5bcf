/*
 * Tests the CIOT generator service against a local fake API, whose path is set on the static
 * UrlBaseApi. GerarCIOT obtains an access token and then requests a code for a CNPJ or CPF. The
 * server records each generated pair and counts the tokens it issued. The facts cover token reuse,
 * a refused key, a revoked token and ValidarCIOT returning the code already generated.
 */
using System;
using System.Collections.Generic;
using CiotApi;
using GeradorCIOTShared;
using Xunit;

namespace GeradorCIOTShared.Tests
{
    public class GeradorCIOTServiceTests : IDisposable
    {
        readonly CiotApiServer api = new CiotApiServer();

        public GeradorCIOTServiceTests()
        {
            // Static, so each test points it at its own server.
            GeradorCIOTService_v3.UrlBaseApi = api.BaseUrl + "api-ciot-prd/GeradorCIOT";
        }

        public void Dispose() => api.Dispose();

        [Fact]
        public void GerarCIOT_ObtemTokenEGeraOCodigo_ReusandoOToken()
        {
            var servico = new GeradorCIOTService_v3();

            var primeiro = servico.GerarCIOT("12345678000195");
            // The CPF's punctuation is stripped before sending, as the recorded pair shows.
            var segundo = servico.GerarCIOT("123.456.789-09");

            Assert.Equal(new[]
            {
                new KeyValuePair<string, string>("12345678000195", primeiro),
                new KeyValuePair<string, string>("12345678909", segundo)
            }, api.Gerados);
            Assert.NotEqual(primeiro, segundo);
            // One token served both calls, so the service keeps it between requests.
            Assert.Equal(1, api.TokensEmitidos);
        }

        [Fact]
        public void GerarCIOT_ChaveRecusada_LancaErroDoToken()
        {
            api.RecusarChaves = true;
            var servico = new GeradorCIOTService_v3();

            // The token failure surfaces as a plain Exception whose message carries the HTTP
            // status, and no code is generated.
            var erro = Assert.Throws<Exception>(() => servico.GerarCIOT("12345678000195"));

            Assert.Contains("HTTP 401", erro.Message);
            Assert.Empty(api.Gerados);
        }

        [Fact]
        public void GerarCIOT_TokenRecusadoNoGerar_LancaErro()
        {
            var servico = new GeradorCIOTService_v3();
            servico.GerarCIOT("12345678000195");
            // After revocation the cached token is rejected; the 401 shows no new token is fetched
            // in its place.
            api.RevogarTokens();

            var erro = Assert.Throws<Exception>(() => servico.GerarCIOT("98765432000110"));
            Assert.Contains("HTTP 401", erro.Message);
            Assert.Single(api.Gerados);
        }

        [Fact]
        public void ValidarCIOT_DevolveOCodigoGeradoSemGerarOutro()
        {
            var servico = new GeradorCIOTService_v3();
            var ciot = servico.GerarCIOT("12345678000195");

            // Validation returns the code already generated and adds nothing to Gerados.
            Assert.Equal(ciot, servico.ValidarCIOT("12345678000195"));
            Assert.Single(api.Gerados);
        }
    }
}
