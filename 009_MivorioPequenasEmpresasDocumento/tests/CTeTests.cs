/*
 * Runs the CTE client against a SefazCteApiServer created for each test. Cliente writes the
 * server's BaseUrl into the SVRS homologation setting and builds a CTE for SC. Each test then
 * checks the returned messages and protocols, and the operations and XML documents the server
 * recorded. Conhecimento builds one fixed CT-e from SC to PR, which most tests transmit after
 * changing only the groups they check, so reading one element of the received XML shows how one
 * input field is serialized. Consultation and event tests depend on an earlier transmission to the
 * same server instance and take the access key back out of what the server received.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Coletas;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Imposto;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using SefazCteApi;
using Xunit;

namespace MivorioPequenasEmpresasDocumento.Tests
{
    /// <summary>
    /// CT-e 2.00 pela entrada CTE, com o endereço dos serviços da SVRS apontado para o stand-in pela
    /// configuração (CTe_SvrsHomologacao).
    /// </summary>
    public class CTeTests
    {
        /// <summary>
        /// XML namespace of the CT-e elements, used to query the documents the server received.
        /// </summary>
        private const string Cte = "http://www.portalfiscal.inf.br/cte";

        /// <summary>
        /// Settings.Default is process-wide, so each call overwrites the URL the previous test left
        /// there. The URL is written before the CTE is created and before any call is made, and a
        /// BaseUrl ending in a slash is stored without it.
        /// </summary>
        private static CTE Cliente(SefazCteApiServer servidor)
        {
            Settings.Default["Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao"] = servidor.BaseUrl.TrimEnd('/');
            return new CTE(UnidadeFederativa.SC, CertificadoTeste.Certificado, Ambiente.Homologacao);
        }

        /// <summary>
        /// Fills a full address with a fixed street and the given municipality, always in Brazil
        /// with country code 1058, so issuer, sender and recipient differ only in city and UF.
        /// </summary>
        private static Endereco Endereco(int codigo, string municipio, UnidadeFederativa uf) => new Endereco
        {
            Logradouro = "Rua das Flores", Numero = "100", Bairro = "Centro", CEP = "88010000",
            Municipio = new MunicipioUF { Codigo = codigo, Nome = municipio, UF = uf },
            Pais = new Pais { Codigo = 1058, Nome = "Brasil" }
        };

        /// <summary>
        /// Builds a CT-e that is authorized as it stands. Its numbers are consistent: an ICMS base
        /// of 350 at 12% gives the 42 in ValorICMS, and the single freight component of 350 equals
        /// both ValorTotal and ValoreReceber. The default number 1234 appears in the access key
        /// checked below, and two transmissions with the same number are refused as a duplicate, as
        /// the refusal test shows.
        /// </summary>
        internal static CTETransmitir Conhecimento(int numero = 1234) => new CTETransmitir
        {
            Identificacao = new Identificacao
            {
                UF = UnidadeFederativa.SC, Numero = numero, Serie = 1, Emissao = new DateTime(2024, 5, 10, 14, 35, 0),
                CFOP = "5353", NaturezaOperacao = "Prestacao de servico de transporte", FormaPagamento = 1, FormatoImpressao = 1,
                TipoEmissao = (TipoEmissao)1, TipoCTe = TipoCTE.Normal, Modal = (TipoModal)1, TipoServico = (TipoServico)0, Tomador = (TipoTomador)3,
                MunicipioEnvio = new MunicipioUF { Codigo = 4205407, Nome = "Florianopolis", UF = UnidadeFederativa.SC },
                MunicipioInicial = new MunicipioUF { Codigo = 4205407, Nome = "Florianopolis", UF = UnidadeFederativa.SC },
                MunicipioFinal = new MunicipioUF { Codigo = 4106902, Nome = "Curitiba", UF = UnidadeFederativa.PR }
            },
            DadosComplementares = new DadosComplementares { FluxoCarga = new FluxoCarga { SiglaOrigem = "FLN", SiglaDestino = "CWB" }, ObservacoesGerais = "Teste" },
            Emitente = new Emitente { CNPJCPF = "11222333000181", NomeRazaoSocial = "TRANSPORTES TESTE LTDA", NomeFantasia = "TESTE", IE = "251234567", Telefone = "4833334444", Endereco = Endereco(4205407, "Florianopolis", UnidadeFederativa.SC) },
            Remetente = new Remetente { CNPJCPF = "12345678000195", NomeRazaoSocial = "REMETENTE LTDA", IE = "250000001", Endereco = Endereco(4205407, "Florianopolis", UnidadeFederativa.SC) },
            Destinatario = new Destinatario { CNPJCPF = "12345678909", NomeRazaoSocial = "DESTINATARIO", IE = "ISENTO", SUFRAMA = "", Endereco = Endereco(4106902, "Curitiba", UnidadeFederativa.PR) },
            ValorPrestacaoServico = new ValorPrestacao { ValorTotal = 350m, ValoreReceber = 350m, ComponentesFrete = new List<ComponentesFrete> { new ComponentesFrete { Nome = "FRETE PESO", ValorComponente = 350m } } },
            Impostos = new Impostos { ICMSTributado = new ICMSTributado { CST = CST.Normal, BasedeCalculo = 350m, AliquotaICMS = 12m, ValorICMS = 42m } },
            CteNormal = new InformacoesCTeNormal
            {
                InformacoesCarga = new InformacoesCarga { ValorTotalCarga = 10000m, ProdutoPredominante = "MOVEIS", QuantidadesCarga = new List<QuantidadesCarga> { new QuantidadesCarga { UnidadeCarga = (UnidadesCarga)1, TipodaMedida = "PESO BRUTO", Quantidade = 1500m } } },
                InformacoesDocumentos = new InformacoesDocumentos { InformacoesNFE = new List<InformacoesNFE> { new InformacoesNFE { ChavedeAcesso = "42240512345678000195550010000000011000000015", DataPrevistaEntrega = new DateTime(2024, 5, 12) } } },
                InformacoesModal = new InformacoesModal { ModalRodoviario = new InformacoesModalRodoviario { RNTRC = "12345678", DataPrevista = new DateTime(2024, 5, 12) } }
            }
        };

        [Fact]
        public void Consulta_o_status_do_servico()
        {
            // A new server per test keeps Operacoes and Recebidos limited to the calls made in
            // that test.
            using (var servidor = new SefazCteApiServer())
            {
                var retorno = Cliente(servidor).ConsultarStatus();

                Assert.Equal("107 - Servico em Operacao", retorno.Mensagens.Single());
                // Only the status operation is called, with no other request before it.
                Assert.Equal(new[] { "cteStatusServicoCT" }, servidor.Operacoes);
            }
        }

        [Fact]
        public void Transmite_o_CTe_assinado_e_devolve_o_protocolo_de_autorizacao()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var retorno = Cliente(servidor).TransmitirConhecimento(Conhecimento());

                // Transmission yields two messages in this order: the lot receipt returns 104,
                // then the result returns 100 for the CT-e itself.
                Assert.Equal(new[] { "104 - Lote processado", "100 - Autorizado o uso do CT-e" }, retorno.Mensagens);
                Assert.Single(retorno.Protocolos);
                // The order is fixed: cteRecepcaoLote sends the lot, and only then does
                // cteRetRecepcao fetch its result.
                Assert.Equal(new[] { "cteRecepcaoLote", "cteRetRecepcao" }, servidor.Operacoes);

                // O CT-e recebido: chave de 44 dígitos (UF 42, AAMM 2405, CNPJ, modelo 57, série 001, número 000001234),
                // emissão às 14:35 e a assinatura sobre infCte conferindo.
                var documento = new XmlDocument { PreserveWhitespace = true };
                // The document is loaded with PreserveWhitespace so the content covered by the
                // signature stays exactly as received; reformatted whitespace would make
                // CheckSignature fail.
                documento.LoadXml(servidor.Recebidos.First());
                var ns = new XmlNamespaceManager(documento.NameTable);
                ns.AddNamespace("c", Cte);
                var infCte = (XmlElement)documento.SelectSingleNode("//c:CTe/c:infCte", ns);
                // StartsWith is used because only the first 34 digits after the CTe prefix are
                // fixed by the input; the last ten of the 44 digits are not checked.
                Assert.StartsWith("CTe4224051122233300018157001000001234", infCte.GetAttribute("Id"));
                // The emission time is written with seconds and without a zone offset.
                Assert.Equal("2024-05-10T14:35:00", documento.SelectSingleNode("//c:ide/c:dhEmi", ns).InnerText);
                var signedXml = new SignedXml(documento);
                // The first Signature element in the XML-DSig namespace is verified; passing true
                // checks only the signature value against the certificate's key, without
                // validating the certificate chain.
                signedXml.LoadXml((XmlElement)documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)[0]);
                Assert.True(signedXml.CheckSignature(CertificadoTeste.Certificado, true));
            }
        }

        [Fact]
        public void Um_CTe_com_fatura_ordem_de_coleta_e_veiculo_de_terceiro_leva_os_tres_blocos()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var conhecimento = Conhecimento();
                var florianopolis = new MunicipioUF { Codigo = 4205407, Nome = "Florianopolis", UF = UnidadeFederativa.SC };
                // Conhecimento sets none of these three groups, so adding them here shows that
                // each is serialized when present.
                conhecimento.CteNormal.InformacoesCobranca = new InformacoesCobranca { InformacoesFatura = new InformacoesFatura { NumeroFatura = "F77", ValorOriginal = 350m, ValorLiquido = 350m } };
                var rodoviario = conhecimento.CteNormal.InformacoesModal.ModalRodoviario;
                rodoviario.OrdensColeta = new List<OrdensColeta> { new OrdensColeta { Serie = "1", NumeroOrdem = 55, DataEmissao = new DateTime(2024, 5, 9),
                    EmissorOrdemColeta = new EmissorOrdemColeta { CNPJCPF = "12345678000195", IE = "250000001", CodigoInterno = 3, Municipio = florianopolis } } };
                rodoviario.Veiculos = new List<Veiculos> { new Veiculos { CodigoInterno = 1, RENAVAM = "123456789", Placa = "ABC1234", Tara = 8000, CapacidadeKG = 20000, CapacidadeM3 = 60,
                    TipoPropriedade = (TipoPropriedade)1, UF = UnidadeFederativa.SC,
                    Proprietario = new InformacoesProprietario { CNPJCPF = "12345678909", NomeRazaoSocial = "AGREGADO", RNTRC = "87654321", IE = "ISENTO", Municipio = florianopolis } } };

                Assert.Single(Cliente(servidor).TransmitirConhecimento(conhecimento).Protocolos);

                var recebido = System.Xml.Linq.XDocument.Parse(servidor.Recebidos.First());
                System.Xml.Linq.XNamespace c = Cte;
                Assert.Equal("F77", recebido.Descendants(c + "fat").Single().Element(c + "nFat").Value);
                // The same CNPJCPF field yields a CNPJ element for the 14-digit issuer number here
                // and a CPF element for the 11-digit owner number below.
                Assert.Equal("12345678000195", recebido.Descendants(c + "emiOcc").Single().Element(c + "CNPJ").Value);
                Assert.Equal("12345678909", recebido.Descendants(c + "prop").Single().Element(c + "CPF").Value);
            }
        }

        [Fact]
        public void Um_CTe_do_Simples_Nacional_leva_o_ICMSSN()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var conhecimento = Conhecimento();
                // Every ICMS group is filled, with the tributado group set to CST Outros and only
                // ICMSSimples carrying data; the assertion shows ICMSSN is written when
                // IndicadorSimplesNacional is true.
                conhecimento.Impostos = new Impostos
                {
                    ICMSTributado = new ICMSTributado { CST = CST.Outros }, ICMSBaseReduzida = new ICMSBaseReduzida(), ICMSIsento = new ICMSIsento(), ICMSRetido = new ICMSRetido(),
                    ICMSOutros = new ICMSOutros(), ICMSOutrasUF = new ICMSOutrasUF(), ICMSSimples = new ICMSSimplesNacional { IndicadorSimplesNacional = true }
                };

                Assert.Single(Cliente(servidor).TransmitirConhecimento(conhecimento).Protocolos);

                System.Xml.Linq.XNamespace c = Cte;
                // The boolean true comes out as 1 in indSN.
                Assert.Equal("1", System.Xml.Linq.XDocument.Parse(servidor.Recebidos.First()).Descendants(c + "ICMSSN").Single().Element(c + "indSN").Value);
            }
        }

        [Fact]
        public void Um_CTe_substituto_leva_a_data_prevista_da_nota_e_o_valor_da_nota_referenciada_com_os_centavos()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var conhecimento = Conhecimento();
                // Type 3 comes with a CTeSubstituicao group, and the NF-e list from Conhecimento
                // is replaced by an InformacoesNotaFiscal list.
                conhecimento.Identificacao.TipoCTe = (TipoCTE)3;
                conhecimento.CteNormal.InformacoesDocumentos = new InformacoesDocumentos { InformacoesNotaFiscal = new List<InformacoesNotaFiscal> { new InformacoesNotaFiscal {
                    Modelo = ModeloNF.Modelo1, Serie = "1", NumeroDocumento = "55", DatadeEmissao = new DateTime(2024, 5, 1), ValorNotaFiscal = 1234.56m, DataPrevistaEntrega = new DateTime(2024, 5, 20) } } };
                conhecimento.CteNormal.CTeSubstituicao = new InformacoesCTESubstituicao { ChaveCTeOriginal = "42240511222333000181570010000012341000012345", TomadorICMS = new TomadorICMS {
                    ReferenciaNF = new ReferenciaNotaFiscal { CNPJCPF = "12345678000195", Serie = "1", NumeroDocumento = "55", ValorDocumento = 1234.56m, DataEmissao = new DateTime(2024, 5, 1) } } };

                Assert.Single(Cliente(servidor).TransmitirConhecimento(conhecimento).Protocolos);

                var recebido = System.Xml.Linq.XDocument.Parse(servidor.Recebidos.First());
                System.Xml.Linq.XNamespace c = Cte;
                // DataPrevistaEntrega is written as a date only, so 20 May 2024 becomes 2024-05-20
                // with no time part.
                Assert.Equal("2024-05-20", recebido.Descendants(c + "infNF").Single().Element(c + "dPrev").Value);
                // 1234.56m keeps both decimal places and is written with a dot.
                Assert.Equal("1234.56", recebido.Descendants(c + "refNF").Single().Element(c + "valor").Value);
            }
        }

        /// <summary>Um CT-e que não é Normal pode ir sem destinatário: é autorizado sem o grupo dest.</summary>
        [Fact]
        public void Um_CTe_complementar_sem_destinatario_vai_sem_o_grupo_dest()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var conhecimento = Conhecimento();
                // Type 1 with tomador 0 and a null Destinatario is still authorized, and the
                // output has no dest element at all rather than an empty one.
                conhecimento.Identificacao.TipoCTe = (TipoCTE)1;
                conhecimento.Identificacao.Tomador = (TipoTomador)0;
                conhecimento.Destinatario = null;

                Assert.Single(Cliente(servidor).TransmitirConhecimento(conhecimento).Protocolos);

                Assert.Empty(System.Xml.Linq.XDocument.Parse(servidor.Recebidos.First()).Descendants(System.Xml.Linq.XName.Get("dest", Cte)));
            }
        }

        [Theory]
        [InlineData("comHora", "hProg")]
        [InlineData("noInter", "hIni")]
        [InlineData("noInter", "hFim")]
        public void As_horas_da_entrega_vao_no_relogio_de_24_horas(string grupo, string hora)
        {
            using (var servidor = new SefazCteApiServer())
            {
                var conhecimento = Conhecimento();
                // An afternoon time checks the 24-hour format: the expected text is 15:30:00,
                // where a 12-hour clock would give 03:30:00.
                var tarde = new DateTime(2024, 5, 12, 15, 30, 0);
                // A entrega é lida na ordem semData, comData, semHora, comHora, noInter: os grupos anteriores ficam fora do seu caso.
                conhecimento.DadosComplementares.Entrega = new Entrega
                {
                    SemData = new SemData { TipoPeriodo = TipoPeriodo.NaData }, ComData = new ComData { TipoPeriodo = TipoPeriodo.NoPeriodo }, SemHora = new SemHora { TipoPeriodo = TipoPeriodo.NaData },
                    ComHora = new ComHora { TipoPeriodo = grupo == "comHora" ? TipoPeriodo.NaData : TipoPeriodo.SemHoraData, HoraProgramad = tarde },
                    NoIntervalo = new NoIntervalo { TipoPeriodo = TipoPeriodo.NoPeriodo, HoraInicial = tarde, HoraFinal = tarde }
                };

                Assert.Single(Cliente(servidor).TransmitirConhecimento(conhecimento).Protocolos);

                System.Xml.Linq.XNamespace c = Cte;
                // Each case reads one hour element inside the group named by grupo; the two
                // noInter cases check the start hour and the end hour of the same NoIntervalo.
                Assert.Equal("15:30:00", System.Xml.Linq.XDocument.Parse(servidor.Recebidos.First()).Descendants(c + grupo).Single().Element(c + hora).Value);
            }
        }

        [Fact]
        public void Um_CTe_recusado_vem_com_o_motivo_e_sem_protocolo()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var cte = Cliente(servidor);
                // The first transmission authorizes number 1234, and the second sends the same
                // CT-e again, which the server refuses.
                cte.TransmitirConhecimento(Conhecimento());
                var retorno = cte.TransmitirConhecimento(Conhecimento());

                // The lot is still processed with 104, but the CT-e inside it gets a 204
                // rejection, so the refusal shows only in the second message and Protocolos stays
                // empty.
                Assert.Equal("104 - Lote processado", retorno.Mensagens[0]);
                Assert.StartsWith("204 - Rejeicao: Duplicidade de CT-e", retorno.Mensagens[1]);
                Assert.Empty(retorno.Protocolos);
            }
        }

        [Fact]
        public void Consulta_a_situacao_do_CTe_pela_chave()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var cte = Cliente(servidor);
                cte.TransmitirConhecimento(Conhecimento());
                // The key is taken from the transmitted document rather than rebuilt from
                // Conhecimento, since its last ten digits are not fixed by the input.
                var chave = XDocumentChave(servidor);

                Assert.Equal("100 - Autorizado o uso do CT-e", cte.Consultar(chave).Mensagens.Single());
                // Replacing the 44th character with 9 asks for a key other than the transmitted
                // one, as long as that key does not already end in 9; such a key gets 217.
                Assert.Equal("217 - Rejeicao: CT-e nao consta na base de dados da SEFAZ", cte.Consultar(chave.Substring(0, 43) + "9").Mensagens.Single());
            }
        }

        [Fact]
        public void Cancela_o_CTe_autorizado_por_evento()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var cte = Cliente(servidor);
                // Cancellation needs the authorization protocol, so the CT-e is transmitted first
                // and its single protocol is reused.
                var protocolo = cte.TransmitirConhecimento(Conhecimento()).Protocolos.Single();
                var chave = XDocumentChave(servidor);
                // Orgao 42, the issuer's CNPJ and the key match the transmitted CT-e; TipoEvento
                // 110111 and sequence 01 are passed as given.
                var evento = new CTEEvento
                {
                    Orgao = 42, CNPJ = "11222333000181", ChaveCTE = chave, DataHoraEvento = new DateTime(2024, 5, 10, 15, 0, 0),
                    TipoEvento = 110111, Sequencial = "01",
                    DetalheEvento = new DetalheEvento { EventoCancelamento = new EventoCancelamento { NumeroProtocolo = protocolo, Justificativa = "Frete lancado em duplicidade" } }
                };

                // The event gets 135, and a later consultation of the same key then answers 101
                // instead of 100.
                Assert.Equal("135 - Evento registrado e vinculado ao CT-e", cte.Evento(evento).Mensagens.Single());
                Assert.Equal("101 - Cancelamento de CT-e homologado", cte.Consultar(chave).Mensagens.Single());
            }
        }

        [Fact]
        public void Inutiliza_a_faixa_de_numeros_com_o_Id_da_faixa()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var inutilizar = new CTEInutilizar
                {
                    InformacoesInutilizacao = new InformacoesInutilizacao
                    {
                        UF = UnidadeFederativa.SC, AnoInutilizacao = 24, CNPJ = "11222333000181", Modelo = 57, Serie = 1,
                        NumeroInicial = 10, NumeroFinal = 20, Justificativa = "Numeracao pulada por falha do sistema"
                    }
                };

                var retorno = Cliente(servidor).Inutilizacao(inutilizar);

                Assert.Equal("102 - Inutilizacao de numero homologado", retorno.Mensagens.Single());
                // Inutilization is a single operation, with no lot receipt and no result query.
                Assert.Equal(new[] { "cteInutilizacaoCT" }, servidor.Operacoes);
                // The Id is built from the input fields: ID, then 42, the CNPJ, model 57, series 1
                // padded to 001, and the numbers 10 and 20 each padded to nine digits as 000000010
                // and 000000020.
                Assert.Contains("Id=\"ID42112223330001815700100000001000000002" + "0\"", servidor.Recebidos.Single());
            }
        }

        /// <summary>
        /// Reads the first received document, which must be the transmitted CT-e, and drops the
        /// three-character CTe prefix of the infCte Id to leave the 44-digit key.
        /// </summary>
        private static string XDocumentChave(SefazCteApiServer servidor)
            => System.Xml.Linq.XDocument.Parse(servidor.Recebidos.First()).Descendants(System.Xml.Linq.XName.Get("infCte", Cte)).Single().Attribute("Id").Value.Substring(3);

        [Fact]
        public void O_CTe_retirado_pelo_recebedor_vai_com_o_indicador_retira_0()
        {
            using (var servidor = new SefazCteApiServer())
            {
                var conhecimento = Conhecimento();
                // Setting Retira to true is expected to produce 0 in ide/retira, not 1.
                conhecimento.Identificacao.Retira = true;

                Cliente(servidor).TransmitirConhecimento(conhecimento);

                var ide = System.Xml.Linq.XDocument.Parse(servidor.Recebidos.First()).Descendants(System.Xml.Linq.XName.Get("ide", Cte)).Single();
                Assert.Equal("0", ide.Element(System.Xml.Linq.XName.Get("retira", Cte)).Value);
            }
        }
    }
}
