/*
 * Builds one fixed NFS-e note, creates each provider by reflection from its type name, and drives
 * the provider's protected request-building methods so that no service is called. The results are
 * then checked against the embedded schemas, the XML signatures, or the exact elements and values
 * a layout expects. For sending, the note is first placed in the provider's protected
 * NFSETransmitir property, then GetWebMethodParamsTransmitir is invoked. Tests read either the
 * returned service parameters or the protected Xml property. Schema and Validade load schema text
 * from Resources properties looked up by name.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Schema;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Xunit;

namespace MivorioPequenasEmpresasDocumento.Tests
{
    /// <summary>
    /// Cada provedor de NFS-e monta o seu pedido de envio e o valida contra os schemas embutidos
    /// (Properties/Schemas); nada vai a um serviço.
    /// </summary>
    public class NFSeSchemasTests
    {
        /// <summary>
        /// Returns a new note on every call, so a test that edits it (Serie, Servicos,
        /// DescricaoMunicipio) affects only its own copy. IM, CCM, CMC and InscricaoMobiliaria all
        /// hold 12345. Aliquota is a fraction (0.02), which the percentage tests expect to see as
        /// 2.
        /// </summary>
        internal static NFSETransmitir Nota() => new NFSETransmitir
        {
            Numero = "77",
            Serie = "A1",
            NumeroLote = "5",
            DataEmissao = new DateTime(2024, 3, 15, 9, 0, 0),
            DataCompetencia = new DateTime(2024, 3, 15),
            NaturezaOperacao = NaturezaOperacao.TributacaoNoMunicipio,
            RegimeEspecialTributacao = RegimeEspecialTributacao.Microempresa,
            OptanteSimplesNacional = Confirmacao.Sim,
            IncentivadorCultural = Confirmacao.Nao,
            Status = Status.Normal,
            Observacao = "Obs",
            Usuario = "usuario",
            Senha = "senha",
            Prestador = new Prestador
            {
                CPFCNPJ = "11222333000181", IM = "12345", CCM = "12345", CMC = "12345", InscricaoMobiliaria = 12345,
                RazaoSocial = "Empresa Teste", Email = "empresa@teste.com.br", telefoneDDD = "53", telefone = "32221111",
                CodigoMunicipio = 4304507, CodigoPais = 1058, CodigoSiafi = 8791,
                Endereco = new Endereco { Logradouro = "Rua B", Numero = "1", Bairro = "Centro", CEP = "96600000", CodigoMunicipio = 4304507, UF = "RS" }
            },
            Tomador = new Tomador
            {
                CPFCNPJ = "12345678909", RazaoSocial = "Cliente Teste", TelefoneDDD = "53", Telefone = "32221111", Email = "cliente@teste.com.br",
                CodigoMunicipio = 4304507, IM = "1", IE = "1",
                Endereco = new Endereco { Logradouro = "Rua A", Numero = "10", Bairro = "Centro", CEP = "96600000", CodigoMunicipio = 4304507, UF = "RS" }
            },
            Servico = new Servico
            {
                ItemListaServico = "0107", CodigoCnae = 6201500, CodigoTributacaoMunicipio = "0107", Discriminacao = "Suporte tecnico",
                DescricaoServico = "Suporte tecnico", Quantidade = 1, Unidade = "UN", CodigoMunicipio = 4304507,
                ValorServico = 100m, BaseCalculo = 100m, Aliquota = 0.02m, ValorIss = 2m, ValorLiquidoNfse = 100m, IssRetido = Confirmacao.Nao
            },
            Obra = new Obra { Codigo = 1, CodigoObra = 1, Descricao = "Obra", CodigoART = "1" }
        };

        /// <summary>
        /// Finds the one type named nome in the library assembly; Single throws if no type or more
        /// than one type has that simple name. Builds it with the constructor that has the fewest
        /// parameters, supplying an argument for each parameter according to its type.
        /// </summary>
        internal static NotaEletronicaServico Provedor(string nome)
        {
            var tipo = typeof(NotaEletronicaServico).Assembly.GetTypes().Single(t => t.Name == nome);
            var construtor = tipo.GetConstructors().OrderBy(c => c.GetParameters().Length).First();
            // A loopback address is given only so that any constructor needing a WSDL endpoint
            // receives one.
            var configuracao = new NFSEConfiguracao { EnderecoWsdl = "http://127.0.0.1:9/servico.svc" };
            // Arguments are chosen by parameter type: the test certificate, the homologation
            // environment, the configuration above, false for bool, and null for any other type.
            return (NotaEletronicaServico)construtor.Invoke(construtor.GetParameters().Select(p =>
                p.ParameterType == typeof(X509Certificate2) ? CertificadoTeste.Certificado
                : p.ParameterType == typeof(Ambiente) ? Ambiente.Homologacao
                : p.ParameterType == typeof(NFSEConfiguracao) ? configuracao
                : p.ParameterType == typeof(bool) ? (object)false : null).ToArray());
        }

        /// <summary>
        /// Monta o pedido de envio como o provedor o monta antes de chamar o serviço (a validação
        /// contra os schemas corre aí). Os provedores que não chamam serviço algum não dão parâmetros
        /// e montam o XML no próprio Transmitir. Devolve os parâmetros do serviço.
        /// </summary>
        private static object[] MontarEnvio(NotaEletronicaServico provedor, NFSETransmitir dados)
        {
            // The note goes into the protected property first, because
            // GetWebMethodParamsTransmitir is invoked with no arguments and so can only read it
            // from the instance.
            const BindingFlags protegido = BindingFlags.NonPublic | BindingFlags.Instance;
            typeof(NotaEletronicaServico).GetProperty("NFSETransmitir", protegido).SetValue(provedor, dados);
            try
            {
                var parametros = (object[])typeof(NotaEletronicaServico).GetMethod("GetWebMethodParamsTransmitir", protegido).Invoke(provedor, null);
                // A null result marks a provider that calls no service; its XML is built inside
                // Transmitir instead, and the caller then reads it through Xml.
                if (parametros == null)
                    provedor.Transmitir(dados);
                // Returns null in that case, so callers that index the result work only with
                // providers that return parameters.
                return parametros;
            }
            catch (TargetInvocationException e)
            {
                // Reflection wraps exceptions thrown by the invoked method; rethrowing the inner
                // one lets a schema or build error reach the test as its own type.
                throw e.InnerException;
            }
        }

        /// <summary>The XML the provider built (its protected Xml).</summary>
        internal static string Xml(NotaEletronicaServico provedor) => (string)typeof(NotaEletronicaServico).GetProperty("Xml", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(provedor);

        /// <summary>
        /// Reads a static non-public property of Resources. A name with no such property makes
        /// GetProperty return null and GetValue throw, while an existing property with a null value
        /// returns null.
        /// </summary>
        internal static string Schema(string nome) => (string)typeof(Resources).GetProperty(nome, BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);

        /// <summary>A validade do documento nos schemas embutidos dados (Valid só quando a raiz é declarada num deles e confere).</summary>
        internal static XmlSchemaValidity Validade(System.Xml.XmlDocument documento, params string[] nomes)
        {
            // A new schema set replaces any the document had. Its null resolver means includes and
            // imports are not fetched, so every schema a layout needs, such as the xmldsig schema,
            // must be passed in nomes.
            documento.Schemas = new XmlSchemaSet { XmlResolver = null };
            foreach (var nome in nomes)
                documento.Schemas.Add(null, System.Xml.XmlReader.Create(new System.IO.StringReader(Schema(nome)), new System.Xml.XmlReaderSettings { DtdProcessing = System.Xml.DtdProcessing.Ignore }));
            // With a null handler, the first validation error throws XmlSchemaValidationException
            // instead of being reported.
            documento.Validate(null);
            // A root declared in none of the given schemas yields NotKnown rather than an
            // exception, so callers compare against Valid.
            return documento.DocumentElement.SchemaInfo.Validity;
        }

        /// <summary>
        /// One row per provider: its type name, then every embedded schema it uses. Several
        /// providers share one schema set, for example NotaSaoBorja with DbSeller_nfse.
        /// </summary>
        [Theory]
        [InlineData("NotaAgili", "Agili_nfse")]
        [InlineData("NotaAbase", "anchieta_nfse")]
        [InlineData("NotaAnchieta", "anchieta_nfse")]
        [InlineData("NotaBhIss", "BhIss_nfse")]
        [InlineData("NotaNotaLegal", "BhIss_nfse")]
        [InlineData("NotaNfseSinsoft", "BhIss_nfse")]
        [InlineData("NotaBoaNota", "BoaNota_nfse")]
        [InlineData("NotaNfseCanoas", "Canoas_nfse", "Canoas_core")]
        [InlineData("NotaCoplan", "Coplan_nfse")]
        [InlineData("NotaDbSeller", "DbSeller_nfse")]
        [InlineData("NotaSaoBorja", "DbSeller_nfse")]
        [InlineData("NotaDigifred", "Digifred_nfse")]
        [InlineData("NotaDueto", "Dueto_nfse")]
        [InlineData("NotaNfseDuqueCaxias", "DuqueCaxias_nfse", "DuqueCaxias_Tipos_NFSe")]
        [InlineData("NotaFiorilli", "Fiorilli_nfse")]
        [InlineData("NotaFiorilliItaituba", "Fiorilli_nfse")]
        [InlineData("NotaNfseFlorianopolis", "Florianopolis_nfse")]
        [InlineData("NotaFlyNota", "FlyNota_nfse_v01")]
        [InlineData("NotaGaspar", "Gaspar_nfse")]
        [InlineData("NotaGinfes", "Ginfes_servico_enviar_lote_rps_envio_v03", "Ginfes_tipos_v03")]
        [InlineData("NotaIPM", "IPM_schema")]
        [InlineData("NotaIPMWs", "IPM_schema")]
        [InlineData("NotaIsse", "Isse_nfse_v2_01")]
        [InlineData("NotaIssLondrina", "nfse_londrina")]
        [InlineData("NotaIssNet", "IssNet_servico_enviar_lote_rps_envio", "IssNet_tipos_complexos")]
        [InlineData("NotaNfseJaguariuna", "Jaguariuna_nfse")]
        [InlineData("NotaNfseJoaoPessoa", "nfse_JoaoPessoa")]
        [InlineData("NotaNatalense", "Natalense_nfse")]
        [InlineData("NotaOsasco", "Osasco_nfse")]
        [InlineData("NotaProdata", "Prodata_nfse")]
        [InlineData("NotaPortoVelho", "Prodata_nfse")]
        [InlineData("NotaPronin", "Pronin_nfse", "Pronin_nfse_tipos_complexos")]
        [InlineData("NotaProninV2", "proninv2_nfse")]
        [InlineData("NotaPublica", "Publica_nfse")]
        [InlineData("NotaRecife", "Recife_tipos_nfse_v01")]
        [InlineData("NotaSalvador", "nfse_salvador")]
        [InlineData("NotaSantana", "Santana_nfse")]
        [InlineData("NotaSaoJosePinhais", "Sao_Jose_Pinhais_Enviar_lote_rps_envio_v03", "Sao_Jose_Pinhais_tipos_v03")]
        [InlineData("NotaSaoLeopoldo", "Sao_Leopoldo_nfse")]
        [InlineData("NotaSmarapd", "Smarapd_spd_envio")]
        [InlineData("NotaTinus", "Tinus_nfse")]
        [InlineData("NotaTiplan", "Tiplan_nfse", "tiplan_nfse2")]
        public void O_envio_que_o_provedor_monta_passa_nos_schemas_que_ele_embute(string provedor, params string[] schemas)
        {
            // Only existing properties with a null value fail here; a misspelled name throws
            // inside Schema.
            Assert.All(schemas, nome => Assert.NotNull(Schema(nome)));

            // The test passes when building the request throws nothing, since the schema check
            // runs inside the provider.
            MontarEnvio(Provedor(provedor), Nota());
        }

        /// <summary>Porto Velho monta o lote no namespace do seu cabeçalho, o da ABRASF, onde o schema do Prodata que embute o confere, e as duas assinaturas conferem nele.</summary>
        [Fact]
        public void O_lote_de_Porto_Velho_vale_no_schema_do_Prodata()
        {
            var parametros = MontarEnvio(Provedor("NotaPortoVelho"), Nota());

            // The lot XML is the second service parameter, at index 1.
            var lote = XmlUtils.GetXmlDocument((string)parametros[1]);
            Assert.Equal(XmlSchemaValidity.Valid, Validade(lote, "Prodata_nfse", "Prodata_xmldsig_core_schema20020212"));
            // Conferir's count must be 2, one for each signature in the lot.
            Assert.Equal(2, CertificadoTeste.Conferir(lote));
        }

        /// <summary>
        /// O IssNet manda o cancelamento a um endereço fixo do provedor, então o pedido é montado
        /// como o Cancelar o monta antes de chamar o serviço (assinado e validado aí).
        /// </summary>
        [Fact]
        public void O_cancelamento_do_IssNet_passa_nos_schemas_com_o_pedido_nos_tipos_complexos()
        {
            // The cancellation reuses the fixture's Prestador; only the note number and the reason
            // are specific to it.
            var dados = new NFSECancelar { Numero = "77", TipoCancelamento = TipoCancelamento.ErroEmissao, Prestador = Nota().Prestador };
            object[] parametros;
            try
            {
                // Unlike sending, the cancel parameter method takes the data as its argument
                // rather than reading it from a property.
                parametros = (object[])typeof(NotaEletronicaServico).GetMethod("GetWebMethodParamsCancelar", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(Provedor("NotaIssNet"), new object[] { dados });
            }
            catch (TargetInvocationException e)
            {
                throw e.InnerException;
            }

            // The single parameter holds the envelope; the indexer finds Pedido by local name and
            // namespace and gives null if it is absent, which would fail on the next line.
            var pedido = XmlUtils.GetXmlDocument((string)parametros.Single()).DocumentElement["Pedido", "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_cancelar_nfse_envio.xsd"];
            // The order matters: the request info from the complex-types namespace comes first,
            // then the xmldsig Signature.
            Assert.Equal(new[] { "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd InfPedidoCancelamento", "http://www.w3.org/2000/09/xmldsig# Signature" },
                pedido.ChildNodes.Cast<System.Xml.XmlNode>().Select(n => n.NamespaceURI + " " + n.LocalName));
        }

        /// <summary>Juazeiro do Norte manda a alíquota em percentual com uma casa, achada pelo prefixo p1 dos tipos.</summary>
        [Fact]
        public void O_lote_de_Juazeiro_do_Norte_leva_a_aliquota_em_percentual()
        {
            var cultura = System.Globalization.CultureInfo.CurrentCulture;
            // pt-BR uses a comma as the decimal separator, so the expected "2.0" shows that the
            // value is written with a point whatever the current culture is.
            System.Globalization.CultureInfo.CurrentCulture = new System.Globalization.CultureInfo("pt-BR");
            try
            {
                var provedor = Provedor("NotaJuazeiroNorte");
                var nota = Nota();
                // The fixture fills only Servico; this copies the same service into the Servicos
                // collection as well.
                nota.Servicos.Add(nota.Servico);
                MontarEnvio(provedor, nota);
                var xml = Xml(provedor);

                // 0.02 from the note appears as 2.0: a percentage with one decimal place, under
                // the p1 prefix.
                Assert.Contains("<p1:Aliquota>2.0</p1:Aliquota>", xml);
            }
            finally
            {
                // CurrentCulture is per thread, so it is restored even when an assertion fails, to
                // keep later tests on the thread from running in pt-BR.
                System.Globalization.CultureInfo.CurrentCulture = cultura;
            }
        }

        /// <summary>Cariacica assina o tbnfd e põe a assinatura antes do seu fechamento.</summary>
        [Fact]
        public void O_lote_de_Cariacica_vai_assinado_no_tbnfd()
        {
            var provedor = Provedor("NotaNfseCariacica");
            MontarEnvio(provedor, Nota());
            var xml = Xml(provedor);

            var raiz = XmlUtils.GetXmlDocument(xml).DocumentElement;
            Assert.Equal("tbnfd", raiz.Name);
            // The root must have exactly these two children, in this order: the note, then the
            // signature.
            Assert.Equal(new[] { "nfd", "Signature" }, raiz.ChildNodes.Cast<System.Xml.XmlNode>().Select(n => n.LocalName));
        }

        /// <summary>O NfseNet lê as mensagens da recusa do lote no namespace em que o serviço responde.</summary>
        [Fact]
        public void A_recusa_do_lote_do_NfseNet_volta_com_as_mensagens_do_servico()
        {
            // A rejection with one message (code E10) in the ABRASF namespace, the namespace in
            // which this reply arrives.
            var resposta = XmlUtils.GetXmlDocument("<EnviarLoteRpsResposta xmlns=\"http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd\"><ListaMensagemRetorno><MensagemRetorno>" +
                "<Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem><Correcao>Informe outro número</Correcao></MensagemRetorno></ListaMensagemRetorno></EnviarLoteRpsResposta>").DocumentElement;
            object mensagens;
            try
            {
                // GetReturnTrasmitir receives the response root element and returns the messages.
                mensagens = typeof(NotaEletronicaServico).GetMethod("GetReturnTrasmitir", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(Provedor("NotaNfseNet"), new object[] { resposta });
            }
            catch (TargetInvocationException e)
            {
                throw e.InnerException;
            }

            // Messages are keyed by Codigo; the value is Mensagem, a CRLF, then "Correção: "
            // followed by Correcao.
            Assert.Equal("RPS já informado\r\nCorreção: Informe outro número", ((System.Collections.Generic.Dictionary<string, string>)mensagens)["E10"]);
        }

        /// <summary>As marcas XxxSpecified do layout só dizem se o elemento Xxx vai; elas mesmas não vão.</summary>
        [Theory]
        [InlineData("NotaDeiss")]
        [InlineData("NotaNfseJoinville")]
        [InlineData("NotaNotaCarioca")]
        [InlineData("NotaSimpliss2_03")]
        public void O_envio_nao_leva_as_marcas_Specified_do_layout(string nome)
        {
            var provedor = Provedor(nome);
            MontarEnvio(provedor, Nota());
            var xml = Xml(provedor);

            // GetElementsByTagName("*") returns elements at every depth, so any element whose
            // local name ends in Specified fails the test.
            Assert.DoesNotContain(XmlUtils.GetXmlDocument(xml).GetElementsByTagName("*").Cast<System.Xml.XmlNode>(), n => n.LocalName.EndsWith("Specified"));
        }

        /// <summary>O GIAP manda a nota do lote no elemento EmissaoNota do Nfse.</summary>
        [Fact]
        public void A_nota_do_GIAP_vai_como_EmissaoNota()
        {
            var provedor = Provedor("NotaNfseGiap");
            MontarEnvio(provedor, Nota());
            var xml = Xml(provedor);

            // Single requires the root to have exactly one child node, the note itself.
            var nota = XmlUtils.GetXmlDocument(xml).DocumentElement.ChildNodes.Cast<System.Xml.XmlNode>().Single();
            Assert.Equal("EmissaoNota", nota.Name);
            // IdBloco carries the note's Numero, 77 in the fixture.
            Assert.Equal("77", nota.Attributes["IdBloco"].Value);
        }

        /// <summary>Joinville escolhe os elementos do contato do tomador pelos nomes que lhes dá (ItemsElementName).</summary>
        [Fact]
        public void O_contato_do_tomador_de_Joinville_vai_com_telefone_e_email()
        {
            var provedor = Provedor("NotaNfseJoinville");
            MontarEnvio(provedor, Nota());
            var xml = Xml(provedor);

            var contato = XmlUtils.GetXmlDocument(xml).GetElementsByTagName("Contato").Cast<System.Xml.XmlNode>().Single();
            // Exactly two children in this order; Telefone carries only the number, without the
            // DDD 53.
            Assert.Equal(new[] { "Telefone 32221111", "Email cliente@teste.com.br" }, contato.ChildNodes.Cast<System.Xml.XmlNode>().Select(n => n.Name + " " + n.InnerText));
        }

        /// <summary>O DSF renomeia a raiz do lote para ns1:ReqEnvioLoteRPS e assina o lote já renomeado.</summary>
        [Fact]
        public void O_lote_do_DSF_vai_com_a_raiz_ns1_e_assinado()
        {
            var provedor = Provedor("NotaDSFNET");
            var nota = Nota();
            // The fixture's series A1 is replaced by 1 for this provider.
            nota.Serie = "1";
            MontarEnvio(provedor, nota);

            var documento = XmlUtils.GetXmlDocument(Xml(provedor));
            var assinatura = new System.Security.Cryptography.Xml.SignedXml(documento);
            // Loads the first Signature element in the xmldsig namespace; an unsigned lot makes
            // the index return null and LoadXml throw.
            assinatura.LoadXml((System.Xml.XmlElement)documento.GetElementsByTagName("Signature", "http://www.w3.org/2000/09/xmldsig#")[0]);
            Assert.Equal("ns1:ReqEnvioLoteRPS", documento.DocumentElement.Name);
            // With true as the second argument, CheckSignature checks the signature value against
            // the certificate's key only, without validating the certificate chain.
            Assert.True(assinatura.CheckSignature(CertificadoTeste.Certificado, true));
        }

        /// <summary>O DSF descreve o município da prestação, cujo código é o do prestador, com o nome do município do prestador.</summary>
        [Fact]
        public void O_municipio_da_prestacao_do_DSF_e_descrito_pelo_do_prestador()
        {
            var provedor = Provedor("NotaDSFNET");
            var nota = Nota();
            nota.Serie = "1";
            // Prestador and tomador get different municipality names, so the assertion can tell
            // which one fills the element.
            nota.Prestador.Endereco.DescricaoMunicipio = "Pelotas";
            nota.Tomador.Endereco.DescricaoMunicipio = "Rio Grande";
            MontarEnvio(provedor, nota);

            // The "*" namespace matches the element whatever its prefix or namespace.
            Assert.Equal("Pelotas", XmlUtils.GetXmlDocument(Xml(provedor)).GetElementsByTagName("MunicipioPrestacaoDescricao", "*")[0].InnerText);
        }

        /// <summary>Caxias do Sul põe o pedido de situação do lote no corpo SOAP sem a declaração XML.</summary>
        [Fact]
        public void O_pedido_de_situacao_do_lote_de_Caxias_vai_sem_declaracao_XML()
        {
            var dados = new NFSEConsultar { Protocolo = "5", Prestador = Nota().Prestador };

            // Calls the protected consult parameter method through the helper from the response
            // tests; the body is its single parameter.
            var corpo = (string)((object[])NFSeRespostasTests.Chamar(Provedor("NotaNfseCaxias"), "GetWebMethodParamsConsultar", dados)).Single();

            Assert.DoesNotContain("<?xml", corpo);
        }

        /// <summary>
        /// Removing a required element from a lot that the provider built correctly must make
        /// validation throw, and the error must name that element.
        /// </summary>
        [Fact]
        public void Um_lote_sem_elemento_obrigatorio_e_recusado()
        {
            var provedor = Provedor("NotaAnchieta");
            MontarEnvio(provedor, Nota());
            var xml = Xml(provedor);

            var erro = Assert.Throws<XmlSchemaValidationException>(() =>
                XmlUtils.ValidadeSchema(xml.Replace("<QuantidadeRps>1</QuantidadeRps>", ""), Resources.anchieta_nfse, Resources.anchieta_xmldsig_core_schema20020212));

            Assert.Contains("QuantidadeRps", erro.Message);
        }

        /// <summary>A assinatura do lote do FlyNota cobre o RPS já assinado, e as duas conferem no lote enviado.</summary>
        [Fact]
        public void As_duas_assinaturas_do_lote_do_FlyNota_conferem()
        {
            var parametros = MontarEnvio(Provedor("NotaFlyNota"), Nota());

            // The lot is the single service parameter; both the RPS signature and the lot
            // signature must check.
            Assert.Equal(2, CertificadoTeste.Conferir(XmlUtils.GetXmlDocument((string)parametros.Single())));
        }

        /// <summary>O IsIss manda a CSLL em ValorCsll e as outras retenções da nota em OutrasRetencoes.</summary>
        [Fact]
        public void As_outras_retencoes_do_IsIss_sao_as_da_nota()
        {
            var nota = Nota();
            // CSLL and other retentions get different values (3 and 7), so a swap between the two
            // elements would fail.
            nota.Servico.ValorCsll = 3m;
            nota.Servico.OutrasRetencoes = 7m;

            var documento = XmlUtils.GetXmlDocument((string)MontarEnvio(Provedor("NotaNotaIsIss"), nota).Single());

            // Reads the first element of each name in any namespace and parses it with invariant
            // culture, which expects a point as the decimal separator.
            Assert.Equal(new[] { 3m, 7m }, new[] { "ValorCsll", "OutrasRetencoes" }.Select(n => decimal.Parse(documento.GetElementsByTagName(n, "*")[0].InnerText, System.Globalization.CultureInfo.InvariantCulture)));
        }

        /// <summary>Fiorilli e Itaituba mandam a alíquota da nota (0,02), em percentual.</summary>
        [Theory]
        [InlineData("NotaFiorilli")]
        [InlineData("NotaFiorilliItaituba")]
        public void A_aliquota_do_Fiorilli_e_a_da_nota(string nome)
        {
            var provedor = Provedor(nome);
            MontarEnvio(provedor, Nota());

            // The regex takes the text of the first Aliquota element, with or without a prefix;
            // the note's 0.02 must come out as 2. A missing element leaves an empty string, and
            // decimal.Parse then throws.
            Assert.Equal(2m, decimal.Parse(System.Text.RegularExpressions.Regex.Match(Xml(provedor), "Aliquota>([^<]*)<").Groups[1].Value, System.Globalization.CultureInfo.InvariantCulture));
        }

        /// <summary>O EnvNfe do Pronin se serializa, com os valores em texto.</summary>
        [Fact]
        public void O_EnvNfe_do_Pronin_se_serializa()
        {
            var texto = new System.IO.StringWriter();
            // Constructing XmlSerializer checks the whole type; a member it cannot serialize
            // throws before anything is written.
            new System.Xml.Serialization.XmlSerializer(typeof(Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Pronin.Resources.Class.EnvNfe))
                .Serialize(texto, new Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Pronin.Resources.Class.EnvNfe { Usuario = "usuario" });

            // Only Usuario is set, and it must appear as an element with its text.
            Assert.Contains("<Usuario>usuario</Usuario>", texto.ToString());
        }
    }
}
