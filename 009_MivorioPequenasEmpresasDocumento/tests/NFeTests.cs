/*
 * Builds a sample NF-e, turns it into the signed enviNFe batch that XmlTransmitirNFe produces, and
 * checks the resulting XML. The checks cover the 44-digit access key in the infNFe Id, the ide,
 * emitter, recipient and tax fields, and an XML-DSig signature over infNFe that verifies with the
 * test certificate and fails after any edit. Two tests go further: they send the note through
 * NFE.Transmitir to a local SefazNfeAutorizacaoApiServer and read back either the authorization or
 * the rejection. Nota supplies the note, Montar returns the reparsed document, and Cliente points
 * the client settings at the local server before it builds NFE.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using System.Xml.Linq;
using Mivorio.PequenasEmpresas.DocumentosEletronicos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using SefazNfeAutorizacaoApi;
using Xunit;

namespace MivorioPequenasEmpresasDocumento.Tests
{
    public class NFeTests
    {
        /// <summary>
        /// The NF-e XML namespace; the XPath queries bind it to the prefix n, and the LINQ queries
        /// pass it to XName.Get.
        /// </summary>
        private const string Nfe = "http://www.portalfiscal.inf.br/nfe";

        /// <summary>
        /// Each call builds a new note, so a test can change it without affecting other tests. The
        /// SC state, the March 2024 emission, the emitter CNPJ, model 55, series 1 and number 1234
        /// make up the key prefix that is asserted later. csosn sets the ICMS situation of the only
        /// item; the default gives the ICMSSN102 group.
        /// </summary>
        internal static NFETransmitir Nota(CodigoSituacaoOperacao csosn = CodigoSituacaoOperacao.SimplesNacionalSemCredito)
        {
            var florianopolis = new MunicipioUF { Codigo = 4205407, Nome = "Florianopolis", UF = UnidadeFederativa.SC };
            // The same address object serves the emitter, the recipient and both pickup and
            // delivery places.
            var endereco = new Endereco { Logradouro = "Rua das Flores", Numero = "100", Bairro = "Centro", CEP = "88010000", Fone = "4833334444", Municipio = florianopolis, Pais = new Pais { Codigo = 1058, Nome = "Brasil" } };
            return new NFETransmitir
            {
                Identificacao = new Identificacao
                {
                    UF = UnidadeFederativa.SC,
                    Numero = 1234,
                    Serie = 1,
                    Modelo = 55,
                    NaturezaOperacao = "Venda de mercadoria",
                    Emissao = new DateTime(2024, 3, 15, 10, 30, 0),
                    EntradaSaida = new DateTime(1900, 1, 1),
                    TipoOperacaoFiscal = (TipoOperacaoFiscal)1,
                    LocalOperacao = (LocalOperacao)1,
                    MunicipioOcorrencia = 4205407,
                    FormatoImpressao = (FormatoImpressao)1,
                    TipoEmissao = (TipoEmissao)1,
                    FinalidadeEmissao = (FinalidadeEmissao)1,
                    ConsumidorFinal = ConsumidorFinal.Nao,
                    PresencaComprador = (PresencaComprador)1,
                    ProcessoEmissao = (ProcessoEmissao)0,
                    VersaoProcesso = "1.0"
                },
                Emitente = new Emitente { CNPJCPF = "11222333000181", NomeRazaoSocial = "EMPRESA TESTE LTDA", NomeFantasia = "TESTE", IE = "251234567", EnderecoEmitente = endereco, RegimeTributario = RegimeTributario.SimplesNacional },
                Destinatario = new Destinatario { CNPJCPF = "12345678909", NomeFantasia = "CLIENTE TESTE", Endereco = endereco, IndicadorIEDestinatario = (IndicadorIEDestinatario)9 },
                LocalRetirada = new LocalEntregaRetirada { CNPJCPF = "11222333000181", Endereco = endereco },
                LocalEntrega = new LocalEntregaRetirada { CNPJCPF = "12345678909", Endereco = endereco },
                Produto = new List<Produto>
                {
                    new Produto
                    {
                        // Worked values: 2 units at 5 give a gross of 10, and IPI at 5 percent of
                        // a base of 10 gives 0.5.
                        Codigo = "P1", CodigoBarras = "", Descricao = "Caneta", NCM = "96081000", CFOP = 5102, Unidade = "UN",
                        Quantidade = 2, ValorUnitario = 5, ValorTotalBruto = 10, CodigoBarraTributavel = "", UnidadeTributavel = "UN",
                        QuantidadeTributavel = 2, ValorUnitarioTributacao = 5, CompoeValorTotal = 1,
                        DeclaracaoImportacao = new List<DeclaracaoImportacao>(), GrupoExportacao = new List<Exportacao>(),
                        Impostos = new Imposto
                        {
                            ValorTotalAproximado = 1,
                            TributacaoICMS = new TributacaoICMS { OrigemMercadoria = (OrigemMercadoria)0, CodigoSituacaoOperacao = csosn },
                            TributacaoIPI = new TributacaoIPI { CodigoSituacaoTributariaIPI = CodigoSituacaoTributariaIPI.SaidaTributada, ValorBaseCalculo = 10, Aliquota = 5, Valor = 0.5m }
                        }
                    }
                }
            };
        }

        private static XmlDocument Montar(NFETransmitir nota)
        {
            // Uses the homologation environment, layout "6.00" and the test certificate; the batch
            // is built and signed in one call.
            var xml = new XmlTransmitirNFe(Ambiente.Homologacao, "6.00", nota, CertificadoTeste.Certificado, UnidadeFederativa.SC).GetXmlTransmitir();
            // The XML is reparsed with whitespace preserved, since dropping whitespace nodes could
            // change the canonical form that CheckSignature digests.
            var documento = new XmlDocument { PreserveWhitespace = true };
            documento.LoadXml(xml.OuterXml);
            return documento;
        }

        [Fact]
        public void Monta_o_lote_da_NFe_assinado_com_a_chave_de_acesso()
        {
            var documento = Montar(Nota());
            var ns = new XmlNamespaceManager(documento.NameTable);
            ns.AddNamespace("n", Nfe);
            ns.AddNamespace("ds", SignedXml.XmlDsigNamespaceUrl);

            Assert.Equal("enviNFe", documento.DocumentElement.LocalName);
            // The key is the infNFe Id without its three-character "NFe" prefix.
            var infNFe = (XmlElement)documento.SelectSingleNode("/n:enviNFe/n:NFe/n:infNFe", ns);
            // cUF 42, AAMM 2403, CNPJ, modelo 55, série 001, número 000001234, tpEmis 1, cNF 00001234 e o dígito.
            var chave = infNFe.GetAttribute("Id").Substring(3);
            Assert.Equal(44, chave.Length);
            Assert.StartsWith("42240311222333000181550010000012341000012", chave);
            // The key's last digit is its check digit and must match cDV.
            Assert.Equal(chave.Substring(43), documento.SelectSingleNode("//n:ide/n:cDV", ns).InnerText);
            Assert.Equal("42", documento.SelectSingleNode("//n:ide/n:cUF", ns).InnerText);
            // tpAmb 2 comes from Ambiente.Homologacao, and indFinal 0 from ConsumidorFinal.Nao.
            Assert.Equal("2", documento.SelectSingleNode("//n:ide/n:tpAmb", ns).InnerText);
            Assert.Equal("0", documento.SelectSingleNode("//n:ide/n:indFinal", ns).InnerText);
            Assert.Equal("11222333000181", documento.SelectSingleNode("//n:emit/n:CNPJ", ns).InnerText);
            // The 11-digit recipient document is written as CPF, not CNPJ.
            Assert.Equal("12345678909", documento.SelectSingleNode("//n:dest/n:CPF", ns).InnerText);
            Assert.Equal("SC", documento.SelectSingleNode("//n:enderEmit/n:UF", ns).InnerText);
            // The default CSOSN maps to the ICMSSN102 group with code 102, and the IPI
            // SaidaTributada situation to CST 50 inside IPITrib.
            Assert.Equal("102", documento.SelectSingleNode("//n:det/n:imposto/n:ICMS/n:ICMSSN102/n:CSOSN", ns).InnerText);
            Assert.Equal("50", documento.SelectSingleNode("//n:det/n:imposto/n:IPI/n:IPITrib/n:CST", ns).InnerText);

            // The signature is a sibling of infNFe inside NFe, not a child of it.
            var assinatura = (XmlElement)documento.SelectSingleNode("/n:enviNFe/n:NFe/ds:Signature", ns);
            Assert.NotNull(assinatura);
            var signedXml = new SignedXml(documento);
            signedXml.LoadXml(assinatura);
            // The single reference points at the infNFe Id, so the signature covers the whole
            // infNFe and nothing outside it.
            Assert.Equal("#" + infNFe.GetAttribute("Id"), ((Reference)signedXml.SignedInfo.References[0]).Uri);
            // Passing true checks only the signature against the certificate's key, not the
            // certificate chain.
            Assert.True(signedXml.CheckSignature(CertificadoTeste.Certificado, true));
        }

        [Fact]
        public void A_assinatura_nao_confere_quando_a_nota_e_alterada_depois()
        {
            var documento = Montar(Nota());
            var ns = new XmlNamespaceManager(documento.NameTable);
            ns.AddNamespace("n", Nfe);
            ns.AddNamespace("ds", SignedXml.XmlDsigNamespaceUrl);
            // xProd lies inside the signed infNFe, so this edit changes its digest and the
            // signature check must fail.
            documento.SelectSingleNode("//n:det/n:prod/n:xProd", ns).InnerText = "Lapis";

            var signedXml = new SignedXml(documento);
            signedXml.LoadXml((XmlElement)documento.SelectSingleNode("//ds:Signature", ns));
            Assert.False(signedXml.CheckSignature(CertificadoTeste.Certificado, true));
        }

        [Fact]
        public void O_emitente_pessoa_fisica_vai_com_o_CPF_de_11_digitos_e_a_chave_com_14()
        {
            var nota = Nota();
            // An 11-digit emitter document makes the builder write emit/CPF instead of CNPJ.
            nota.Emitente.CNPJCPF = "52998224725";
            var documento = Montar(nota);
            var ns = new XmlNamespaceManager(documento.NameTable);
            ns.AddNamespace("n", Nfe);

            Assert.Equal("52998224725", documento.SelectSingleNode("//n:emit/n:CPF", ns).InnerText);
            // In the Id, "NFe" (3 characters) plus cUF (2) plus AAMM (4) puts the document field
            // at index 9. The field is 14 wide, so the CPF is left-padded with three zeros.
            Assert.Equal("00052998224725", ((XmlElement)documento.SelectSingleNode("//n:infNFe", ns)).GetAttribute("Id").Substring(9, 14));
        }

        private static NFE Cliente(SefazNfeAutorizacaoApiServer servidor, X509Certificate2 certificado)
        {
            // Settings.Default is shared state, so this override is written before each NFE is
            // created. It points the SC homologation address at the local server, with the
            // trailing slash trimmed.
            Settings.Default["Mivorio_PequenasEmpresas_DocumentosEletronicos_NFe_SvrsHomologacao"] = servidor.BaseUrl.TrimEnd('/');
            return new NFE(certificado, Ambiente.Homologacao, UnidadeFederativa.SC);
        }

        [Fact]
        public void Transmite_a_NFe_e_le_a_autorizacao_com_a_chave_e_o_protocolo()
        {
            using (var servidor = new SefazNfeAutorizacaoApiServer())
            {
                var nota = Nota();
                nota.Identificacao.Numero = 5678;
                var retorno = Cliente(servidor, CertificadoTeste.Certificado).Transmitir(nota);

                // No messages means the note was accepted.
                Assert.Empty(retorno.Mensagens);
                // The test reads the server response from the fourth XML that Transmitir returns
                // and expects exactly one infProt in it.
                var resposta = XDocument.Parse(retorno.Xmls[3]);
                var infProt = resposta.Descendants(XName.Get("infProt", Nfe)).Single();
                string Valor(XContainer e, string nome) => e.Descendants(XName.Get(nome, Nfe)).First().Value;
                Assert.Equal("100", Valor(infProt, "cStat"));
                // cStat 100 marks the note as authorized; the protocol must be exactly 15 digits.
                Assert.Matches("^[0-9]{15}$", Valor(infProt, "nProt"));

                // A chave autorizada é a do Id enviado, com tpEmis e cNF da ide nas posições 35 e 36 a 43.
                var enviado = XDocument.Parse(servidor.Recebidos.Single());
                var chave = Valor(infProt, "chNFe");
                // The server records each batch it receives; the authorized key must equal the Id
                // that was sent, without its "NFe" prefix.
                Assert.Equal("NFe" + chave, enviado.Descendants(XName.Get("infNFe", Nfe)).Single().Attribute("Id").Value);
                Assert.Equal(Valor(enviado, "tpEmis") + Valor(enviado, "cNF"), chave.Substring(34, 9));
            }
        }

        [Fact]
        public void Uma_NFe_com_a_assinatura_que_nao_confere_e_recusada_com_o_motivo()
        {
            using (var servidor = new SefazNfeAutorizacaoApiServer())
            {
                // The note is signed with the certificate returned by
                // CertificadoTeste.ComChaveTrocada.
                var retorno = Cliente(servidor, CertificadoTeste.ComChaveTrocada()).Transmitir(Nota());

                // The rejection reaches Mensagens as "code - reason", and the response carries no
                // protNFe.
                Assert.Equal(new[] { "297 - Rejeição: Assinatura difere do calculado" }, retorno.Mensagens);
                Assert.DoesNotContain("protNFe", retorno.Xmls[3]);
            }
        }

        /// <summary>
        /// Each case pairs an ICMS situation with the group element and the CSOSN code expected
        /// inside it; Imune, for example, goes into ICMSSN102 with code 300.
        /// </summary>
        [Theory]
        [InlineData(CodigoSituacaoOperacao.SimplesNacionalCredito, "ICMSSN101", "101")]
        [InlineData(CodigoSituacaoOperacao.Imune, "ICMSSN102", "300")]
        [InlineData(CodigoSituacaoOperacao.SimplesNacionalComCreditoComCobrancaICMSST, "ICMSSN201", "201")]
        public void O_grupo_de_ICMS_segue_o_CSOSN_do_Simples_Nacional(CodigoSituacaoOperacao csosn, string grupo, string codigo)
        {
            var documento = Montar(Nota(csosn));
            var ns = new XmlNamespaceManager(documento.NameTable);
            ns.AddNamespace("n", Nfe);
            Assert.Equal(codigo, documento.SelectSingleNode($"//n:ICMS/n:{grupo}/n:CSOSN", ns).InnerText);
        }
    }
}
