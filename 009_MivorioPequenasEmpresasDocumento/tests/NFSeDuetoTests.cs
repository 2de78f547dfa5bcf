/*
 * Runs the Dueto NFS-e provider through the public NFSE entry against a local SefazNfeApiServer.
 * The server's URL plus the service path replaces EnderecoWsdl. One test follows a successful
 * transmission: the batch is received, its protocol drives a batch query, and both signatures in
 * the sent XML verify with the test certificate. The other test shows that a batch failing the
 * schema throws before any SOAP action reaches the server.
 */
using System;
using System.Linq;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using SefazNfeApi;
using Xunit;

namespace MivorioPequenasEmpresasDocumento.Tests
{
    /// <summary>
    /// NFS-e do provedor Dueto (layout ABRASF do Pronin) pela entrada NFSE, com o endereço do
    /// serviço apontado para o stand-in pela configuração (EnderecoWsdl).
    /// </summary>
    public class NFSeDuetoTests
    {
        /// <summary>
        /// Builds an RPS that changes only in its number. The tax values agree with each other: a
        /// 0.02 rate on 100 gives ValorIss 2.
        /// </summary>
        private static NFSETransmitir Nota(string numero) => new NFSETransmitir
        {
            Numero = numero,
            Serie = "A1",
            DataEmissao = new DateTime(2024, 3, 15, 9, 0, 0),
            NaturezaOperacao = NaturezaOperacao.TributacaoNoMunicipio,
            RegimeEspecialTributacao = RegimeEspecialTributacao.Microempresa,
            OptanteSimplesNacional = Confirmacao.Sim,
            IncentivadorCultural = Confirmacao.Nao,
            Status = Status.Normal,
            Prestador = new Prestador { CPFCNPJ = "11222333000181", IM = "12345", CodigoMunicipio = 4304507 },
            Tomador = new Tomador
            {
                CPFCNPJ = "12345678909",
                RazaoSocial = "Cliente Teste",
                Telefone = "5332221111",
                Email = "cliente@teste.com.br",
                Endereco = new Endereco { Logradouro = "Rua A", Numero = "10", Bairro = "Centro", CEP = "96600000", CodigoMunicipio = 4304507, UF = "RS" }
            },
            Servico = new Servico
            {
                ItemListaServico = "0107",
                CodigoCnae = 6201500,
                CodigoTributacaoMunicipio = "0107",
                Discriminacao = "Suporte tecnico",
                ValorServico = 100m,
                BaseCalculo = 100m,
                Aliquota = 0.02m,
                ValorIss = 2m,
                ValorLiquidoNfse = 100m,
                IssRetido = Confirmacao.Nao
            }
        };

        [Fact]
        public void Transmite_o_lote_assinado_e_le_a_NFSe_da_consulta_do_protocolo()
        {
            using (var servico = new SefazNfeApiServer())
            {
                // The service path is appended to the server's base URL.
                var configuracao = new NFSEConfiguracao { EnderecoWsdl = servico.BaseUrl + "nfsews/Services.svc" };
                var nfse = new NFSE(MunicipioNFSe.SistemaDueto, CertificadoTeste.Certificado, Ambiente.Homologacao, configuracao);

                var retorno = nfse.Transmitir(Nota("77"));

                Assert.Empty(retorno.Mensagens);
                Assert.False(string.IsNullOrEmpty(retorno.Protocolo));
                // Exactly two SOAP actions, in order: receiving the batch, then querying it.
                Assert.Equal(new[] { "http://tempuri.org/INFSEGeracao/RecepcionarLoteRps", "http://tempuri.org/INFSEConsultas/ConsultarLoteRps" }, servico.Acoes.ToArray());
                var consulta = new XmlDocument();
                consulta.LoadXml(retorno.XmlConsulta);
                // The query returns note number 1 and echoes the RPS number 77 under
                // IdentificacaoRps.
                Assert.Equal("1", consulta.SelectSingleNode("//*[local-name()='InfNfse']/*[local-name()='Numero']").InnerText);
                Assert.Equal("77", consulta.SelectSingleNode("//*[local-name()='IdentificacaoRps']/*[local-name()='Numero']").InnerText);

                // O XML enviado traz o RPS e o lote assinados, e as duas assinaturas conferem.
                var enviado = new XmlDocument { PreserveWhitespace = true };
                // Whitespace is preserved on load because any change to the text would break the
                // digests.
                enviado.LoadXml(retorno.Xml);
                // Conferir asserts each signature it finds and returns how many there were. Here
                // there are two, one on the RPS and one on the batch.
                Assert.Equal(2, CertificadoTeste.Conferir(enviado));
            }
        }

        [Fact]
        public void Um_lote_fora_do_schema_e_recusado_antes_de_ir_ao_servico()
        {
            using (var servico = new SefazNfeApiServer())
            {
                var configuracao = new NFSEConfiguracao { EnderecoWsdl = servico.BaseUrl + "nfsews/Services.svc" };
                var nfse = new NFSE(MunicipioNFSe.SistemaDueto, CertificadoTeste.Certificado, Ambiente.Homologacao, configuracao);
                var nota = Nota("78");
                // A 13-digit CNPJ makes the batch invalid.
                nota.Prestador.CPFCNPJ = "1122233300018";

                // Any exception type is accepted, but its message must mention Cnpj.
                var erro = Assert.ThrowsAny<Exception>(() => nfse.Transmitir(nota));

                Assert.Contains("Cnpj", erro.Message);
                // No SOAP action was recorded, so the validation ran before sending.
                Assert.Empty(servico.Acoes);
            }
        }
    }
}
