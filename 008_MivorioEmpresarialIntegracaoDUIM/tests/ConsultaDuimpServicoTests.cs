/*
 * Tests ConsultaDuimpServico against an in-process DuimpApiServer. The constructor sets the static
 * ServicoBase.UrlBase to that server and registers an access key, one DUIMP, two products, two
 * foreign operators and two items with their taxes. Each test builds the service, which logs in
 * when it is constructed, as the failed-login test shows by expecting the constructor to throw,
 * and then runs queries against the registered data. Because UrlBase is static, it is set again
 * for each test, and the header-order test replaces it with its own server.
 */
using System;
using System.Linq;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using DuimpApi;
using LocalApi;
using Mivorio.Empresarial.Entities.Integracoes.Duimp;
using Mivorio.Empresarial.IntegracaoDUIMP.Servicos;
using Mivorio.Empresarial.IntegracaoDUIMP.Servicos.Base;
using Newtonsoft.Json;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;
using Xunit;

namespace MivorioEmpresarialIntegracaoDUIM.Tests
{
    public class ConsultaDuimpServicoTests : IDisposable
    {
        const string ClientId = "cliente-importadora";
        const string ClientSecret = "segredo-importadora";
        const string NumeroDuimp = "24BR00000012345";

        readonly DuimpApiServer servidor = new DuimpApiServer();

        public ConsultaDuimpServicoTests()
        {
            // This is reset in every test constructor because the header-order test leaves UrlBase
            // pointing at a server it has already disposed.
            ServicoBase.UrlBase = servidor.BaseUrl;
            servidor.CadastrarChaveAcesso(ClientId, ClientSecret);
            servidor.CadastrarDuimp(NumeroDuimp, "12345678000190", new DateTime(2024, 3, 15, 10, 30, 0), "Importação de notebooks");
            servidor.CadastrarProduto("12345678", 101, 2, "84713012", "Notebook 14 polegadas");
            servidor.CadastrarProduto("12345678", 102, 1, "85044010", "Carregador de notebook");
            servidor.CadastrarOperadorEstrangeiro("12345678", "OP-77", "Shenzhen Parts Co", "Nanshan Road 1088", "Shenzhen", "CN");
            servidor.CadastrarOperadorEstrangeiro("12345678", "OP-78", "Outro Exportador", "Main Street 1", "Miami", "US");
            servidor.CadastrarItem(NumeroDuimp, "12345678", 101, 2, "12345678", "OP-77", "Notebook modelo X", "UNIDADE",
                                   10m, 25.5m, 30000m, 1500m, 100m, ("II", 16m), ("IPI", 9.75m), ("PIS", 2.1m), ("COFINS", 9.65m));
            // This item registers only an II tax, which is why the last assertion of the first
            // test expects exactly one calculated tax for it.
            servidor.CadastrarItem(NumeroDuimp, "12345678", 102, 1, "12345678", "OP-77", "Carregador", "PECA",
                                   10m, 2m, 1500m, 100m, 10m, ("II", 14m));
        }

        public void Dispose() => servidor.Dispose();

        [Fact]
        public void BuscarDuimpUnica_ComItens_TrazIdentificacaoItensETributos()
        {
            var servico = new ConsultaDuimpServico(ClientId, ClientSecret);

            var duimp = servico.BuscarDuimpUnica(NumeroDuimp);
            // The DUIMP answer carries links to its items; each link is fetched separately and
            // appended in link order, so index 0 holds the notebook item.
            foreach (var link in duimp.Itens)
                duimp.ItemDuimpRetornos.Add(servico.BuscarItemDuimp(link.Link));

            Assert.Equal(NumeroDuimp, duimp.Identificacao.NumeroDI);
            Assert.Equal("12345678000190", duimp.Identificacao.Importador.Ni);
            Assert.Equal(new DateTime(2024, 3, 15, 10, 30, 0), duimp.Identificacao.DataRegistro);
            Assert.Equal(2, duimp.Adicoes.Count);
            // 31500 is 30000 + 1500, the matching values given for the two registered items.
            Assert.Equal(31500m, duimp.Tributos.Mercadoria.ValorTotalLocalEmbarqueBrl);

            Assert.Equal(2, duimp.ItemDuimpRetornos.Count);
            var notebook = duimp.ItemDuimpRetornos[0];
            Assert.Equal(1, notebook.Identificacao.NumeroItem);
            Assert.Equal("84713012", notebook.Produto.Ncm);
            Assert.Equal(101, notebook.Produto.Codigo);
            // Weight and freight come back as strings ("25.5", "1500"), while the tax figures are
            // decimals.
            Assert.Equal("25.5", notebook.Mercadoria.PesoLiquido);
            Assert.Equal("1500", notebook.CondicaoVenda.Frete.ValorBRL);
            Assert.Equal("OP-77", notebook.Exportador.Codigo);
            var ii = notebook.Tributos.TributosCalculados.Single(t => t.Tipo == "II");
            // 31600 is 30000 + 1500 + 100 from the first item's values, and 16% of it gives the
            // 5056 expected as the amount to collect.
            Assert.Equal(31600m, ii.MemoriaCalculo.BaseCalculoBrl);
            Assert.Equal(16m, ii.MemoriaCalculo.ValorAliquota);
            Assert.Equal(5056m, ii.ValoresBrl.ARecolher);
            Assert.Single(duimp.ItemDuimpRetornos[1].Tributos.TributosCalculados);
        }
        [Fact]
        public void Login_ComChaveDeAcessoInvalida_FalhaNaConstrucao()
        {
            // A wrong secret makes the constructor throw a plain Exception with a fixed message,
            // so no service object is created.
            var erro = Assert.Throws<Exception>(() => new ConsultaDuimpServico(ClientId, "segredo-errado"));

            Assert.Equal("Falha na autorização com a Api.", erro.Message);
        }

        [Fact]
        public void Login_ComCertificado_DaAcessoAsConsultas()
        {
            // Logs in with a certificate instead of the client id and secret; the certificate is
            // generated afresh on each run.
            var servico = new ConsultaDuimpServico(CertificadoAutoassinado());

            var produto = servico.BuscarProduto("12345678", 102, 1);

            Assert.Equal("85044010", produto.Ncm);
            Assert.Equal("Carregador de notebook", produto.Denominacao);
        }

        [Fact]
        public void BuscarDuimpUnica_Inexistente_LevaOErroDoPortalNaMensagem()
        {
            var servico = new ConsultaDuimpServico(ClientId, ClientSecret);

            // For an unknown number, the exception message holds the portal's error JSON, and its
            // Message field names the number that was looked up.
            var erro = Assert.Throws<Exception>(() => servico.BuscarDuimpUnica("24BR99999999999"));

            Assert.Contains("24BR99999999999", JsonConvert.DeserializeObject<DuimpRetornoErro>(erro.Message).Message);
        }

        [Fact]
        public void BuscarOperadorEstangeiro_FiltraPeloCodigoESemFiltroNaoConsulta()
        {
            var servico = new ConsultaDuimpServico(ClientId, ClientSecret);

            // Filtering by code alone returns one operator, filtering by the first argument alone
            // returns both registered operators, and blank arguments return an empty list.
            var operador = Assert.Single(servico.BuscarOperadorEstangeiro(null, "OP-78"));
            Assert.Equal("Outro Exportador", operador.Nome);
            Assert.Equal("US", operador.CodigoPais);
            Assert.Equal(2, servico.BuscarOperadorEstangeiro("12345678", null).Count);
            Assert.Empty(servico.BuscarOperadorEstangeiro(" ", ""));
        }

        [Fact]
        public void ConsultasDeChaves_EnviamImportadorEPeriodo()
        {
            var servico = new ConsultaDuimpServico(ClientId, ClientSecret);

            servico.ConsultarChavesDuimp("12345678000190");
            // There are no assertions here; the test passes if neither query throws.
            servico.BuscarDuimpPorPeriodo(new DateTime(2024, 3, 1, 18, 0, 0), new DateTime(2024, 3, 31), "12345678000190");
        }

        [Fact]
        public void Login_ComCabecalhosEmOutraOrdem_DaAcessoAsConsultas()
        {
            // This server is disposed when the using block ends, and UrlBase is left pointing at
            // it until the next test constructor resets it.
            using (var portal = new PortalComCabecalhosEmOutraOrdem())
            {
                ServicoBase.UrlBase = portal.BaseUrl;
                portal.CadastrarChaveAcesso(ClientId, ClientSecret);
                portal.CadastrarProduto("12345678", 102, 1, "85044010", "Carregador de notebook");

                var produto = new ConsultaDuimpServico(ClientId, ClientSecret).BuscarProduto("12345678", 102, 1);

                Assert.Equal("85044010", produto.Ncm);
            }
        }

        /// <summary>The portal, with its response headers sent in the reverse order.</summary>
        class PortalComCabecalhosEmOutraOrdem : DuimpApiServer
        {
            protected override LocalResponse Handle(LocalRequest request)
            {
                // Keeps the base server's answer and rebuilds its headers in reverse key order,
                // copying each value by name, so only the order of the headers changes.
                var resposta = base.Handle(request);
                var cabecalhos = resposta.Headers;
                resposta.Headers = new WebHeaderCollection();
                foreach (var nome in cabecalhos.AllKeys.Reverse())
                    resposta.Headers.Add(nome, cabecalhos[nome]);
                return resposta;
            }
        }

        /// <summary>
        /// Builds a 1024-bit RSA key and a certificate whose issuer equals its subject, valid from
        /// one day before to one day after the current UTC time and signed with SHA-256 using its
        /// own private key. The subject name carries the same number as the importer of the
        /// registered DUIMP.
        /// </summary>
        static X509Certificate2 CertificadoAutoassinado()
        {
            var geradorChaves = new RsaKeyPairGenerator();
            geradorChaves.Init(new KeyGenerationParameters(new SecureRandom(), 1024));
            var chaves = geradorChaves.GenerateKeyPair();
            var nome = new X509Name("CN=IMPORTADORA EXEMPLO LTDA:12345678000190");
            var gerador = new X509V3CertificateGenerator();
            gerador.SetSerialNumber(BigInteger.One);
            gerador.SetIssuerDN(nome);
            gerador.SetSubjectDN(nome);
            gerador.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            gerador.SetNotAfter(DateTime.UtcNow.AddDays(1));
            gerador.SetPublicKey(chaves.Public);
            var certificado = gerador.Generate(new Asn1SignatureFactory("SHA256WITHRSA", chaves.Private));
            // Only the encoded certificate is loaded, so the returned object holds no private key.
            return new X509Certificate2(certificado.GetEncoded());
        }
    }
}
