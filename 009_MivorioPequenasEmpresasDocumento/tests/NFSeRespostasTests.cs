/*
 * Checks how each NFS-e provider reads service responses and what it sends, in two ways. Some
 * tests build a provider by reflection with Provedor and call its non-public parsing methods
 * through Chamar with a response string. Others run local HTTP services: ServicoNfse answers from
 * the request body, and the classes derived from ServicoNoEndereco take over a provider's fixed
 * address through WebRequest.RegisterPrefix. Servico serves a generated WSDL on GET and queued
 * answers per operation on POST, and records each request in Pedidos. ServicoIpm, ServicoLote and
 * ServicoNotas keep issued and cancelled notes, so a repeated send or cancel comes back with E10
 * or E79. Tests then inspect the returned NFSERetorno and the recorded requests.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Xml.Linq;
using LocalApi;
using Mivorio.PequenasEmpresas.DocumentosEletronicos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Xunit;

namespace MivorioPequenasEmpresasDocumento.Tests
{
    /// <summary>
    /// Cada provedor de NFS-e lê a resposta do serviço com os seus próprios métodos (os que o
    /// Transmitir, o Consultar e o Cancelar chamam); só a emissão síncrona vai a um serviço, o local.
    /// </summary>
    public class NFSeRespostasTests
    {
        /// <summary>
        /// Builds the named provider through NFSeSchemasTests.Provedor. It then sets the non-public
        /// NFSETransmitir property on NotaEletronicaServico by reflection, with only the provider's
        /// CNPJ and municipal registration filled in.
        /// </summary>
        private static NotaEletronicaServico Provedor(string nome)
        {
            var provedor = NFSeSchemasTests.Provedor(nome);
            typeof(NotaEletronicaServico).GetProperty("NFSETransmitir", BindingFlags.NonPublic | BindingFlags.Instance)
                .SetValue(provedor, new NFSETransmitir { Prestador = new Prestador { CPFCNPJ = "11222333000181", IM = "12345" } });
            return provedor;
        }

        /// <summary>
        /// Invokes a non-public instance method, found by name alone, with one argument, and
        /// returns its result. GetMethod finds no overloaded name uniquely, and a missing name
        /// leaves null.
        /// </summary>
        internal static object Chamar(object provedor, string metodo, object resposta)
        {
            try
            {
                return provedor.GetType().GetMethod(metodo, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(provedor, new[] { resposta });
            }
            catch (TargetInvocationException e)
            {
                // Rethrows the provider's own exception instead of the reflection wrapper, so
                // Assert.Throws and message checks see the real type and text.
                throw e.InnerException;
            }
        }

        /// <summary>O protocolo do lote é lido do elemento Protocolo da resposta (ItemsElementName).</summary>
        [Theory]
        [InlineData("NotaBhIss", "")]
        [InlineData("NotaGaspar", "")]
        [InlineData("NotaNatalense", "")]
        [InlineData("NotaNfseDuqueCaxias", "")]
        [InlineData("NotaOsasco", "")]
        [InlineData("NotaRecife", "")]
        [InlineData("NotaSaoLeopoldo", "")]
        [InlineData("NotaNfseVitoria", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNotaCarioca", "http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd")]
        [InlineData("NotaNotaIsIss", "")]
        [InlineData("NotaPublica", "")]
        public void O_protocolo_do_lote_vem_da_resposta_do_envio(string provedor, string ns)
        {
            // An empty ns makes the root namespace-free. The other rows put the response in the
            // namespace that provider reads.
            var resposta = "<EnviarLoteRpsResposta xmlns=\"" + ns + "\"><NumeroLote>5</NumeroLote><DataRecebimento>2024-03-15T09:00:00</DataRecebimento>" +
                "<Protocolo>PROT-77</Protocolo></EnviarLoteRpsResposta>";

            // The protocol is taken from the Protocolo element alone: NumeroLote 5 and the date
            // are not returned.
            Assert.Equal("PROT-77", Chamar(Provedor(provedor), "GetProtocolo", resposta));
        }

        /// <summary>A recusa do serviço volta com as mensagens (ListaMensagemRetorno) que o provedor lê da resposta.</summary>
        [Theory]
        [InlineData("NotaAgili", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaAgili", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaDeiss", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaDeiss", "GetMensagensRetorno", "ConsultarNfseRpsResposta", "")]
        [InlineData("NotaDeiss", "GetMensagensRetorno", "GerarNfseResposta", "")]
        [InlineData("NotaIsse", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaIsse", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaIsse", "GetMensagensRetorno", "EnviarLoteRpsSincronoResposta", "")]
        [InlineData("NotaNatalense", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaNatalense", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaNatalense", "GetMensagensRetorno", "EnviarLoteRpsResposta", "")]
        [InlineData("NotaNfseDuqueCaxias", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaNfseDuqueCaxias", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaNfseDuqueCaxias", "GetMensagensRetorno", "EnviarLoteRpsResposta", "")]
        [InlineData("NotaPublica", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaPublica", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaPublica", "GetMensagensRetorno", "EnviarLoteRpsResposta", "")]
        [InlineData("NotaNfseJoaoPessoa", "GetMensagensRetorno", "CancelarNfseResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNfseJoaoPessoa", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNfseJoaoPessoa", "GetMensagensRetorno", "EnviarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaErechim", "ObterMensagensRetorno", "CancelarNfseResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaErechim", "ObterMensagensRetorno", "ConsultarNfseFaixaResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaErechim", "ObterMensagensRetorno", "EnviarLoteRpsSincronoResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaOsasco", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaOsasco", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaSantana", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaSantana", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaSantana", "GetMensagensRetorno", "EnviarLoteRpsSincronoResposta", "")]
        [InlineData("NotaSaoLeopoldo", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaSaoLeopoldo", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaNfseVitoria", "GetMensagensRetorno", "CancelarNfseResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNfseVitoria", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNotaIsIss", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaNotaLegal", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaNotaLegal", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaNotaLegal", "GetMensagensRetorno", "GerarNfseResposta", "")]
        [InlineData("NotaProdata", "GetMensagensRetorno", "EnviarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaProdata", "GetMensagensRetorno", "CancelarNfseResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaProdata", "GetMensagensRetorno", "ConsultarNfseRpsResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaBhIss", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaBhIss", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaDbSeller", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "urn:DBSeller")]
        [InlineData("NotaJossense", "GetItens", "ConsultarLoteRpsResposta", "http:/www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaJossense", "GetItens", "ConsultarSituacaoLoteRpsResposta", "http:/www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaJossense", "GetItens", "CancelarNfseResposta", "http:/www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNfseVitoria", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd", "ListaMensagemRetornoLote")]
        [InlineData("NotaNotaLegal", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "", "ListaMensagemRetornoLote")]
        [InlineData("NotaBhIss", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "", "ListaMensagemRetornoLote")]
        public void A_recusa_volta_com_as_mensagens_do_servico(string provedor, string metodo, string raiz, string ns, string lista = "ListaMensagemRetorno")
        {
            // Builds a rejection with one message, code E10, placed under the list element the row
            // names. ListaMensagemRetorno is the default, and the last three rows use
            // ListaMensagemRetornoLote.
            var resposta = "<" + raiz + " xmlns=\"" + ns + "\"><" + lista + "><MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem>" +
                "<Correcao>Informe outro número</Correcao></MensagemRetorno></" + lista + "></" + raiz + ">";

            // Every listed method returns a dictionary keyed by message code.
            var mensagens = (Dictionary<string, string>)Chamar(Provedor(provedor), metodo, resposta);

            // Assert.Contains on a dictionary returns the value for the key. The value begins with
            // the message text, and the correction may follow it.
            Assert.StartsWith("RPS já informado", Assert.Contains("E10", mensagens));
        }

        /// <summary>A consulta do lote que volta com as notas (ListaNfse), o cancelamento confirmado e a situação do lote deixam a resposta em Xml.</summary>
        [Theory]
        [InlineData("NotaAgili", "")]
        [InlineData("NotaNatalense", "")]
        [InlineData("NotaPublica", "")]
        [InlineData("NotaOsasco", "")]
        [InlineData("NotaSantana", "")]
        [InlineData("NotaSaoLeopoldo", "")]
        [InlineData("NotaNfseVitoria", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNotaIsIss", "")]
        [InlineData("NotaNotaLegal", "")]
        [InlineData("NotaBhIss", "")]
        [InlineData("NotaDbSeller", "urn:DBSeller")]
        [InlineData("NotaNatalense", "", "CancelarNfseResposta", "<Cancelamento><Confirmacao /></Cancelamento>")]
        [InlineData("NotaPublica", "", "CancelarNfseResposta", "<Cancelamento><Confirmacao /></Cancelamento>")]
        [InlineData("NotaSaoLeopoldo", "", "CancelarNfseResposta", "<Cancelamento><Confirmacao /></Cancelamento>")]
        [InlineData("NotaNfseVitoria", "http://www.abrasf.org.br/nfse.xsd", "CancelarNfseResposta", "<RetCancelamento><NfseCancelamento /></RetCancelamento>")]
        [InlineData("NotaBhIss", "", "ConsultarSituacaoLoteRpsResposta", "<NumeroLote>5</NumeroLote><Situacao>4</Situacao>")]
        public void A_consulta_do_lote_com_as_notas_fica_em_Xml(string provedor, string ns, string raiz = "ConsultarLoteRpsResposta", string corpo = "<ListaNfse><CompNfse /></ListaNfse>")
        {
            // Wraps the body in the named root. The default is a batch query holding one CompNfse.
            var resposta = "<" + raiz + " xmlns=\"" + ns + "\">" + corpo + "</" + raiz + ">";
            var nota = Provedor(provedor);

            // A response without a message list yields an empty dictionary.
            Assert.Empty((Dictionary<string, string>)Chamar(nota, "GetMensagensRetorno", resposta));
            // The provider keeps the whole response, unchanged, as its Xml, which
            // NFSeSchemasTests.Xml reads back.
            Assert.Equal(resposta, NFSeSchemasTests.Xml(nota));
        }

        /// <summary>A situação do lote do Jossense sem mensagens (número e situação) não é recusa.</summary>
        [Fact]
        public void A_situacao_do_lote_sem_mensagens_nao_e_recusa()
        {
            // A status response holding only the batch number and status 4.
            var resposta = "<ConsultarSituacaoLoteRpsResposta xmlns=\"http:/www.abrasf.org.br/nfse.xsd\"><NumeroLote>5</NumeroLote><Situacao>4</Situacao></ConsultarSituacaoLoteRpsResposta>";

            // GetItens finds no messages here, so the response is not treated as a rejection.
            Assert.Empty((Dictionary<string, string>)Chamar(Provedor("NotaJossense"), "GetItens", resposta));
        }

        /// <summary>Serviço NFS-e local na forma SOAP dos proxies (http://tempuri.org/): à emissão síncrona
        /// (GerarNfse, EnviarLoteRpsSincrono) responde a nota que dá ao RPS recebido, com número e chave
        /// (em texto, outputXML, ao RPS que vem em texto, nfseDadosMsg).</summary>
        private sealed class ServicoNfse : LocalApiServer
        {
            /// <summary>
            /// Counts every request, cancellations included, starting from zero per instance, so
            /// the first answer carries number 1.
            /// </summary>
            private int ultimaNfse;

            /// <summary>
            /// Reads the one child of the SOAP Body as the operation. The name of that child
            /// selects the answer.
            /// </summary>
            protected override LocalResponse Handle(LocalRequest request)
            {
                XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/", ns = "http://tempuri.org/";
                var operacao = XDocument.Parse(request.Body).Root.Element(soap + "Body").Elements().Single();
                // When a nfseDadosMsg parameter exists, the RPS arrives as escaped text and is
                // parsed again to find the CNPJ. Otherwise the operation element is searched
                // directly.
                var dados = operacao.Descendants(ns + "nfseDadosMsg").SingleOrDefault();
                // Interlocked keeps numbers distinct if requests overlap.
                var numero = Interlocked.Increment(ref ultimaNfse);
                // Takes the first Cnpj found at any depth. Without one, First throws and no answer
                // is produced.
                var cnpj = (dados != null ? XElement.Parse(dados.Value) : operacao).Descendants().First(e => e.Name.LocalName == "Cnpj").Value;
                // The access key is the CNPJ followed by the number padded to ten digits. CNPJ
                // 11222333000181 with number 1 gives 112223330001810000000001, the value the
                // Elotech tests expect.
                var nota = new XElement(ns + "ListaNfse", new XElement(ns + "CompNfse", new XElement(ns + "Nfse", new XElement(ns + "InfNfse",
                    new XElement(ns + "Numero", numero), new XElement(ns + "ChaveAcesso", cnpj + numero.ToString("D10"))))));
                // A cancellation is answered with a confirmation that echoes the first ChaveAcesso
                // of the request, which is how CHAVE-77 comes back as the protocol.
                if (operacao.Name.LocalName == "CancelarNfse")
                    nota = new XElement(ns + "RetCancelamento", new XElement(ns + "NfseCancelamento", new XElement(ns + "ConfirmacaoCancelamento", new XElement(ns + "Pedido",
                        new XElement(ns + "InfPedidoCancelamento", new XElement(ns + "ChaveAcesso", operacao.Descendants().First(e => e.Name.LocalName == "ChaveAcesso").Value))))));
                // A request that came as text gets its answer as text too, inside outputXML.
                if (dados != null)
                    nota = new XElement(ns + "outputXML", nota.ToString());
                // The answer goes in {operation}Result inside {operation}Response, in the tempuri
                // namespace.
                return SefazSvrs.Soap(soap, ns + (operacao.Name.LocalName + "Response"), new XElement(ns + (operacao.Name.LocalName + "Result"), nota));
            }
        }

        /// <summary>Marialva (Elotech 2.03) lê da resposta do envio síncrono a chave de acesso da nota gerada.</summary>
        [Fact]
        public void O_envio_do_Elotech_volta_com_a_chave_da_nota_gerada()
        {
            using (var servico = new ServicoNfse())
            {
                // EnderecoWsdl points the Marialva provider at this server.
                var nfse = new NFSE(MunicipioNFSe.MarialvaPR, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = servico.BaseUrl });

                var retorno = nfse.Transmitir(NFSeSchemasTests.Nota());

                Assert.Empty(retorno.Mensagens);
                // Counter 1 with the prestador's CNPJ yields this key, which the provider returns
                // as the protocol.
                Assert.Equal("112223330001810000000001", retorno.Protocolo);
            }
        }

        /// <summary>Marialva lê da consulta do lote a chave da nota e do cancelamento a chave confirmada.</summary>
        [Fact]
        public void A_consulta_e_o_cancelamento_do_Elotech_voltam_com_a_chave_da_nota()
        {
            using (var servico = new ServicoNfse())
            {
                var nfse = new NFSE(MunicipioNFSe.MarialvaPR, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = servico.BaseUrl });
                // The prestador from NFSeSchemasTests.Nota serves both the query and the
                // cancellation.
                var prestador = NFSeSchemasTests.Nota().Prestador;

                // This query is the server's first request, so the key again ends in 0000000001.
                Assert.Equal("112223330001810000000001", nfse.Consultar(new NFSEConsultar { Prestador = prestador, Lote = "5" }).Protocolo);
                // The cancellation's protocol is the key the server echoed back.
                Assert.Equal("CHAVE-77", nfse.Cancelar(new NFSECancelar { Prestador = prestador, Numero = "77", Protocolo = "CHAVE-77" }).Protocolo);
            }
        }

        /// <summary>O Sinsoft lê o texto de saída (outputXML) da resposta do GerarNfse.</summary>
        [Fact]
        public void O_envio_do_Sinsoft_volta_com_a_nota_gerada()
        {
            using (var servico = new ServicoNfse())
            {
                var dados = NFSeSchemasTests.Nota();
                // The Sinsoft route needs this provider municipality code on the RPS.
                dados.Prestador.CodigoMunicipio = 4307203;

                var retorno = new NFSE(MunicipioNFSe.ErvalVelho, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = servico.BaseUrl }).Transmitir(dados);

                // The key must appear inside the raw Xml, so the provider kept the outputXML text.
                Assert.Contains("<ChaveAcesso>112223330001810000000001</ChaveAcesso>", retorno.Xml);
            }
        }

        /// <summary>O Simpliss lê da resposta do GerarNfse o número da nota gerada (o endereço fixo do
        /// Transmitir dá lugar ao do serviço local).</summary>
        [Fact]
        public void O_envio_do_Simpliss_volta_com_o_numero_da_nota_gerada()
        {
            using (var servico = new ServicoNfse())
            {
                // Builds the Simpliss provider and gives it the test RPS, then builds the request
                // with its non-public BuscarRpsEnvio.
                var nota = NFSeSchemasTests.Provedor("NotaSimpliss");
                typeof(NotaEletronicaServico).GetProperty("NFSETransmitir", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(nota, NFSeSchemasTests.Nota());
                var envio = (GerarNfseEnvio)nota.GetType().GetMethod("BuscarRpsEnvio", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(nota, null);

                // The proxy's fixed address is replaced by the local URL. Its answer goes through
                // the provider's non-public TratarRetornoNfse.
                var retorno = (NFSERetorno)Chamar(nota, "TratarRetornoNfse", new NfseService { Url = servico.BaseUrl }.GerarNfse(envio));

                Assert.Empty(retorno.Mensagens);
                // "1" is the local server's first note number.
                Assert.Equal("1", retorno.Protocolo);
            }
        }

        /// <summary>
        /// Serviço do provedor nesta máquina: o endereço fixo do provedor é levado a ele
        /// (WebRequest.RegisterPrefix), ao último criado, pois um prefixo só se registra uma vez.
        /// </summary>
        private abstract class ServicoNoEndereco : LocalApiServer, IWebRequestCreate
        {
            /// <summary>
            /// The most recently built instance. Every registered prefix forwards to it.
            /// </summary>
            private static ServicoNoEndereco atual;

            /// <summary>
            /// RegisterPrefix does not replace an existing entry, so a later test that builds a new
            /// server for the same address still reaches this creator. Create then reads atual,
            /// which points at the newest server.
            /// </summary>
            protected ServicoNoEndereco(string endereco)
            {
                // atual is set before any derived constructor body runs, so the new instance is
                // the target from the start.
                atual = this;
                WebRequest.RegisterPrefix(endereco, this);
            }

            /// <summary>
            /// Keeps only the path and query and appends them to the local base URL, for example
            /// "/servicos/ws?x=1" becomes BaseUrl plus "servicos/ws?x=1". Scheme, host and port are
            /// dropped, so HTTPS and custom-port addresses reach the local HTTP server.
            /// </summary>
            public WebRequest Create(Uri uri) => WebRequest.CreateHttp(atual.BaseUrl + uri.PathAndQuery.TrimStart('/'));
        }

        /// <summary>
        /// O serviço SOAP (document/literal) do provedor nesta máquina. Cada operação, de tantos parâmetros
        /// quantos dados (ou na forma http://tempuri.org/ dos proxies, ou na ABRASF, {operação}Request com a resposta em outputXML),
        /// lê o pedido (um pedido mal formado não tem resposta), guarda-o e devolve as suas respostas pela ordem, a última daí em diante.
        /// </summary>
        private sealed class Servico : ServicoNoEndereco
        {
            /// <summary>
            /// The service name written into the WSDL.
            /// </summary>
            private readonly string nome;
            /// <summary>
            /// How many parameters, p0 to p(n-1), each operation's request element gets in the
            /// WSDL.
            /// </summary>
            private readonly int parametros;
            /// <summary>
            /// When set, parameters and the answer are declared as mixed content that holds an XML
            /// node, and a non-empty answer is sent as an element instead of text.
            /// </summary>
            private readonly bool xml;
            /// <summary>
            /// One queue of answers per operation. The keys are also the operations listed in the
            /// WSDL.
            /// </summary>
            private readonly Dictionary<string, Queue<string>> respostas;
            /// <summary>
            /// Each request as operation name and raw body, in arrival order. Only requests whose
            /// body parses are added.
            /// </summary>
            public readonly List<KeyValuePair<string, string>> Pedidos = new List<KeyValuePair<string, string>>();

            public Servico(string endereco, string nome, int parametros, Dictionary<string, Queue<string>> respostas, bool xml = false)
                : base(endereco)
            {
                this.nome = nome;
                this.parametros = parametros;
                this.xml = xml;
                this.respostas = respostas;
            }

            /// <summary>Os parâmetros são um valor qualquer (texto, número) e a resposta é texto ou, com xml, os dois são um nó XML (XmlNode).</summary>
            private string Tipo => xml ? "><s:complexType mixed=\"true\"><s:sequence><s:any/></s:sequence></s:complexType></s:element>" : " type=\"s:string\"/>";

            /// <summary>
            /// A GET returns a WSDL built from the dictionary's keys. Each operation gets a request
            /// element with the configured parameters, a response element with one r, the SOAP
            /// action "urn:t/{operation}" and BaseUrl as the address, so a client generated from it
            /// posts back here. Any other method is treated as a SOAP call.
            /// </summary>
            protected override LocalResponse Handle(LocalRequest pedido)
            {
                var operacoes = respostas.Keys;
                if (pedido.Method == "GET")
                    return LocalResponse.Text(200, "<definitions xmlns=\"http://schemas.xmlsoap.org/wsdl/\" xmlns:soap=\"http://schemas.xmlsoap.org/wsdl/soap/\" " +
                        "xmlns:s=\"http://www.w3.org/2001/XMLSchema\" xmlns:tns=\"urn:t\" targetNamespace=\"urn:t\"><types><s:schema elementFormDefault=\"qualified\" targetNamespace=\"urn:t\">" +
                        string.Concat(operacoes.Select(o => "<s:element name=\"" + o + "\"><s:complexType><s:sequence>" +
                            string.Concat(Enumerable.Range(0, parametros).Select(i => "<s:element name=\"p" + i + "\"" + (xml ? Tipo : " type=\"s:anyType\"/>"))) + "</s:sequence></s:complexType></s:element>" +
                            "<s:element name=\"" + o + "Response\"><s:complexType><s:sequence><s:element name=\"r\"" + Tipo + "</s:sequence></s:complexType></s:element>")) +
                        "</s:schema></types>" +
                        string.Concat(operacoes.Select(o => "<message name=\"" + o + "In\"><part name=\"parameters\" element=\"tns:" + o + "\"/></message>" +
                            "<message name=\"" + o + "Out\"><part name=\"parameters\" element=\"tns:" + o + "Response\"/></message>")) +
                        "<portType name=\"P\">" + string.Concat(operacoes.Select(o => "<operation name=\"" + o + "\"><input message=\"tns:" + o + "In\"/><output message=\"tns:" + o + "Out\"/></operation>")) +
                        "</portType><binding name=\"B\" type=\"tns:P\"><soap:binding transport=\"http://schemas.xmlsoap.org/soap/http\"/>" +
                        string.Concat(operacoes.Select(o => "<operation name=\"" + o + "\"><soap:operation soapAction=\"urn:t/" + o + "\" style=\"document\"/>" +
                            "<input><soap:body use=\"literal\"/></input><output><soap:body use=\"literal\"/></output></operation>")) +
                        "</binding><service name=\"" + nome + "\"><port name=\"B\" binding=\"tns:B\"><soap:address location=\"" + BaseUrl + "\"/></port></service></definitions>", "text/xml");
                var acao = pedido.Header("SOAPAction").Trim('"');
                var operacao = acao.Substring(Math.Max(acao.LastIndexOf('/'), acao.LastIndexOf(':')) + 1);
                // Clients built from this WSDL use urn:t and expect the answer in r. Fixed proxies
                // use tempuri and expect {operation}Result.
                XNamespace ns = acao.StartsWith("urn:t/") ? "urn:t" : "http://tempuri.org/";
                var r = ns == "urn:t" ? "r" : operacao + "Result";
                // An operation without a queue throws KeyNotFoundException, so that request gets
                // no answer.
                var fila = respostas[operacao];
                // The first child of the envelope's last child, which is the Body even when a
                // Header comes first.
                var corpo = XElement.Parse(pedido.Body).Elements().Last().Elements().First();
                // The request is recorded only after its body has parsed, so a malformed request
                // is neither answered nor recorded.
                Pedidos.Add(new KeyValuePair<string, string>(operacao, pedido.Body));
                // Dequeues while more than one answer remains, then repeats the last one. A queue
                // of [a, b] answers a, b, b, b.
                var resposta = fila.Count > 1 ? fila.Dequeue() : fila.Peek();
                // An ABRASF-style {operation}Request is answered in its own namespace, bound to
                // the prefix ns1. The answer text goes in an outputXML element with no namespace.
                if (corpo.Name.LocalName == operacao + "Request")
                    return SefazSvrs.Soap("http://schemas.xmlsoap.org/soap/envelope/", new XElement(corpo.Name.Namespace + (operacao + "Response"),
                        new XAttribute(XNamespace.Xmlns + "ns1", corpo.Name.Namespace), new XElement("outputXML", resposta)));
                // Otherwise the answer goes in r or {operation}Result. In xml mode a non-empty
                // answer is parsed into an element, and an empty one stays empty text.
                return SefazSvrs.Soap("http://schemas.xmlsoap.org/soap/envelope/", ns + (operacao + "Response"), new XElement(ns + r, xml && resposta != "" ? XElement.Parse(resposta) : (object)resposta));
            }
        }

        /// <summary>
        /// O protocolo da resposta do envio vai à consulta do lote; Gaspar e Carioca antes esperam o
        /// processamento: a situação 2 (não processado) mantém a espera e a 4 (processado) a encerra.
        /// </summary>
        [Theory]
        [InlineData("NotaGaspar", "http://nfsehml.gaspar.sc.gov.br/", "NFSEconsulta", 1, "", "consultarSituacaoLoteRps", "consultarLoteRps")]
        [InlineData("NotaNotaCarioca", "https://homologacao.notacarioca.rio.gov.br/", "Nfse", 1, "http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd", "ConsultarSituacaoLoteRps", "ConsultarLoteRps")]
        [InlineData("NotaSaoJosePinhais", "https://nfe.sjp.pr.gov.br/", "nfse", 2, "http://nfe.sjp.pr.gov.br/cabecalho_v03.xsd", null, "ConsultarLoteRpsV3")]
        public void O_protocolo_do_envio_vai_a_consulta_do_lote(string provedor, string endereco, string nome, int parametros, string ns, string situacao, string consulta)
        {
            // The batch query answer, in the namespace that provider reads. The test expects it
            // back unchanged.
            var lote = "<ConsultarLoteRpsResposta xmlns=\"" + ns + "\"><ListaNfse /></ConsultarLoteRpsResposta>";
            var respostas = new Dictionary<string, Queue<string>> { [consulta] = new Queue<string>(new[] { lote }) };
            // The status queue answers 2 first and then 4 from then on. A provider that waits on
            // status therefore asks twice before querying the batch. São José dos Pinhais has no
            // status operation and goes straight to the query.
            if (situacao != null)
                respostas[situacao] = new Queue<string>(new[] { 2, 4 }.Select(s => "<ConsultarSituacaoLoteRpsResposta xmlns=\"" + ns + "\"><NumeroLote>5</NumeroLote>" +
                    "<Situacao>" + s + "</Situacao></ConsultarSituacaoLoteRpsResposta>"));
            var envio = "<EnviarLoteRpsResposta xmlns=\"" + ns + "\"><NumeroLote>5</NumeroLote><DataRecebimento>2024-03-15T09:00:00</DataRecebimento>" +
                "<Protocolo>PROT-77</Protocolo></EnviarLoteRpsResposta>";

            // Servico registers the provider's fixed address, so its proxy reaches this server
            // without further setup.
            using (var servico = new Servico(endereco, nome, parametros, respostas))
            {
                // GetReturnTrasmitir gets the send response and must return the batch query's
                // answer.
                Assert.Equal(lote, Chamar(Provedor(provedor), "GetReturnTrasmitir", envio));

                // Gaspar and Carioca must ask for the status twice and then query. The null status
                // of the third row is filtered out, leaving a single query.
                Assert.Equal(new[] { situacao, situacao, consulta }.Where(o => o != null), servico.Pedidos.Select(p => p.Key));
                // Every request must carry the protocol PROT-77 read from the send response.
                Assert.All(servico.Pedidos, p => Assert.Contains("PROT-77", p.Value));
            }
        }

        /// <summary>O proxy do Isse e o do cancelamento de Imperatriz dão a resposta do serviço em texto, que o provedor lê.</summary>
        [Theory]
        [InlineData("NotaIsse", "https://nfse-ws.ecity.maringa.pr.gov.br/", "EnviarLoteRpsSincrono")]
        [InlineData("NfseImperatriz", "http://stm.imperatriz.d2ti.com.br/", "executar")]
        public void O_proxy_da_a_resposta_em_texto(string provedor, string endereco, string operacao)
        {
            // A rejection answer with no namespace, returned as plain text by the fixed proxy.
            var resposta = "<EnviarLoteRpsSincronoResposta><ListaMensagemRetorno><MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem>" +
                "</MensagemRetorno></ListaMensagemRetorno></EnviarLoteRpsSincronoResposta>";

            // No WSDL is served here: the name is null and there are no parameters, because these
            // proxies do not read it.
            using (new Servico(endereco, null, 0, new Dictionary<string, Queue<string>> { [operacao] = new Queue<string>(new[] { resposta }) }))
            {
                var nota = Provedor(provedor);
                // For Imperatriz the "executar" operation is the cancellation. For Isse it is the
                // synchronous send.
                var retorno = operacao == "executar" ? nota.Cancelar(new NFSECancelar { Prestador = NFSeSchemasTests.Nota().Prestador, Numero = "77" }) : nota.Transmitir(NFSeSchemasTests.Nota());

                // The answer text must appear unchanged in either Xml or XmlConsulta.
                Assert.Contains(resposta, new[] { retorno.Xml, retorno.XmlConsulta });
            }
        }

        /// <summary>
        /// O elemento assinado sozinho (a assinatura que aponta o seu Id) tem o nome e o namespace que tem
        /// no pedido, e cada Id é de um só elemento: cada assinatura confere no pedido como o serviço o recebe
        /// (a mensagem do corpo SOAP, o documento que ela leva, ou o que leva em texto, como nfseDadosMsg);
        /// o envio de Curitiba e o de João Pessoa, sem protocolo na resposta, terminam em exceção, e o de Foz do Iguaçu é recusado.
        /// </summary>
        [Theory]
        [InlineData(MunicipioNFSe.SistemaSimpliss, "https://wsblumenau.simplissweb.com.br/", "GerarNfse")]
        [InlineData(MunicipioNFSe.SistemaSimpliss, "https://wsblumenau.simplissweb.com.br/", "CancelarNfse")]
        [InlineData(MunicipioNFSe.BlumenauSC, "http://simpliss.teste/", "GerarNfse")]
        [InlineData(MunicipioNFSe.BlumenauSC, "http://simpliss.teste/", "CancelarNfse")]
        [InlineData(MunicipioNFSe.FozDoIguacu, "http://homologa.nfse.pmfi.pr.gov.br/", "CancelamentoNFSE")]
        [InlineData(MunicipioNFSe.FozDoIguacu, "http://homologa.nfse.pmfi.pr.gov.br/", "RecebeLoteRPS", null, "NFSEWS", 1,
            "<EnviarLoteRpsResposta xmlns=\"http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd\">" + Recusa + "</EnviarLoteRpsResposta>")]
        [InlineData(MunicipioNFSe.CuritibaPR, "http://pilotoisscuritiba.curitiba.pr.gov.br/", "RecepcionarLoteRps", typeof(InvalidOperationException))]
        [InlineData(MunicipioNFSe.SistemaThema, "http://thema.teste/", "recepcionarLoteRpsLimitado")]
        [InlineData(MunicipioNFSe.SistemaFiorilli, "http://fiorilli.teste/", "recepcionarLoteRps")]
        [InlineData(MunicipioNFSe.SistemaFiorilli, "http://fiorilli.teste/", "CancelarNfse")]
        [InlineData(MunicipioNFSe.Itaituba, "http://itaituba.teste/", "recepcionarLoteRps")]
        [InlineData(MunicipioNFSe.Itaituba, "http://itaituba.teste/", "CancelarNfse")]
        [InlineData(MunicipioNFSe.JoaoPessoaPB, "https://nfsehomolog.joaopessoa.pb.gov.br:8443/", "RecepcionarLoteRps", typeof(Exception), "NfseWSService", 2)]
        [InlineData(MunicipioNFSe.NatalRN, "https://wsnfsev1homologacao.natal.rn.gov.br:8443/", "RecepcionarLoteRps", null, "NFSEWS", 1, Repetido)]
        public void As_assinaturas_conferem_no_pedido_recebido(MunicipioNFSe municipio, string endereco, string operacao, Type excecao = null, string nome = "NFSEWS", int parametros = 1, string resposta = "")
        {
            // Only Foz do Iguaçu declares and receives XmlNode parameters, so only there is the
            // answer parsed as an element.
            using (var servico = new Servico(endereco, nome, parametros, new Dictionary<string, Queue<string>> { [operacao] = new Queue<string>(new[] { resposta }) }, municipio == MunicipioNFSe.FozDoIguacu))
            {
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = endereco });
                // Every operation whose name contains "ancel" (CancelarNfse, CancelamentoNFSE) is
                // exercised through Cancelar, and the others through Transmitir.
                Action enviar = () => nfse.Transmitir(NFSeSchemasTests.Nota());
                if (operacao.Contains("ancel"))
                    enviar = () => nfse.Cancelar(new NFSECancelar { Prestador = NFSeSchemasTests.Nota().Prestador, Numero = "77" });
                // Curitiba must throw InvalidOperationException and João Pessoa a plain Exception,
                // since Assert.Throws requires the exact type. The request must have been recorded
                // in any case.
                if (excecao == null)
                    enviar();
                else
                    Assert.Throws(excecao, enviar);

                // Exactly one request was made. Its body's single child is the operation.
                var mensagem = XElement.Parse(servico.Pedidos.Single().Value).Elements().Last().Elements().Single();
                // The last leaf whose text starts with "<" is a document sent as text. When there
                // is none, the signed document is the first element ending in "Envio", or else the
                // operation itself.
                var dados = mensagem.Descendants().LastOrDefault(e => !e.HasElements && e.Value.StartsWith("<"));
                var documento = mensagem.Descendants().FirstOrDefault(e => e.Name.LocalName.EndsWith("Envio")) ?? mensagem;
                // Verifies the document as the service receives it, so a signature computed over
                // another form of the XML fails here.
                var pedido = XmlUtils.GetXmlDocument(dados?.Value ?? documento.ToString(SaveOptions.DisableFormatting));
                // Conferir asserts each signature it finds, and at least one must exist.
                Assert.NotEqual(0, CertificadoTeste.Conferir(pedido));
            }
        }

        /// <summary>
        /// A rejection with two messages under different codes, E79 first and E10 second, each with
        /// a correction. Shared by many tests.
        /// </summary>
        private const string Recusa = "<ListaMensagemRetorno><MensagemRetorno><Codigo>E79</Codigo><Mensagem>Nota já cancelada</Mensagem><Correcao>Consulte a nota</Correcao></MensagemRetorno>" +
            "<MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem><Correcao>Informe outro número</Correcao></MensagemRetorno></ListaMensagemRetorno>";

        /// <summary>
        /// O envio aceito volta sem mensagens, com a resposta (e o protocolo, que Imperatriz lê); a
        /// recusa, com o código, a mensagem e a correção de cada mensagem da resposta.
        /// </summary>
        [Theory]
        [InlineData(MunicipioNFSe.BlumenauSC, "http://simpliss.teste/", "GerarNfse", "<GerarNfseResposta><ListaNfse><CompNfse><Nfse><InfNfse Id=\"nfse1\"><Numero>1</Numero></InfNfse></Nfse></CompNfse></ListaNfse></GerarNfseResposta>", null,
            "<GerarNfseResposta xmlns=\"http://www.abrasf.org.br/nfse.xsd\">" + Recusa + "</GerarNfseResposta>")]
        [InlineData(MunicipioNFSe.Imperatriz, "http://stm.imperatriz.d2ti.com.br/", "executar", "<retorno><codigoStatus>100</codigoStatus><protocolo>PROT-1</protocolo></retorno>", "PROT-1",
            "<retorno><codigoStatus>101</codigoStatus><erro><codigo>E79</codigo><descricao>Nota já cancelada</descricao><correcao>Consulte a nota</correcao></erro>" +
            "<erro><codigo>E10</codigo><descricao>RPS já informado</descricao><correcao>Informe outro número</correcao></erro></retorno>")]
        public void O_envio_aceito_volta_sem_mensagens_e_a_recusa_com_as_do_servico(MunicipioNFSe municipio, string endereco, string operacao, string aceito, string protocolo, string recusa)
        {
            // The first send receives the accepted answer, and every later send the rejection.
            using (new Servico(endereco, null, 0, new Dictionary<string, Queue<string>> { [operacao] = new Queue<string>(new[] { aceito, recusa }) }))
            {
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = endereco });

                var retorno = nfse.Transmitir(NFSeSchemasTests.Nota());
                // An accepted answer gives no messages and keeps the answer in Xml. Only
                // Imperatriz reads a protocol from it; for Blumenau the protocol stays null.
                Assert.Empty(retorno.Mensagens);
                Assert.Contains(aceito, retorno.Xml);
                Assert.Equal(protocolo, retorno.Protocolo);

                // Each message becomes the text, a line break, then "Correção: " and the
                // correction, keyed by its code.
                Assert.Equal(new Dictionary<string, string> { ["E79"] = "Nota já cancelada" + Environment.NewLine + "Correção: Consulte a nota",
                    ["E10"] = "RPS já informado" + Environment.NewLine + "Correção: Informe outro número" }, nfse.Transmitir(NFSeSchemasTests.Nota()).Mensagens);
            }
        }

        /// <summary>Cada mensagem da recusa é lida no seu próprio elemento (Ginfes no cancelamento, IssNet no envio).</summary>
        [Theory]
        [InlineData(MunicipioNFSe.SistemaGinfes, "http://ginfes.teste/", "ServiceGinfesImplService", "CancelarNfse")]
        [InlineData(MunicipioNFSe.CuiabaMT, "http://www.issnetonline.com.br/", "Servicos", "RecepcionarLoteRps")]
        public void A_recusa_com_duas_mensagens_volta_com_as_duas(MunicipioNFSe municipio, string endereco, string nome, string operacao)
        {
            // Both providers receive the same two-message rejection under a generic root.
            using (new Servico(endereco, nome, 1, new Dictionary<string, Queue<string>> { [operacao] = new Queue<string>(new[] { "<Resposta>" + Recusa + "</Resposta>" }) }))
            {
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = endereco });
                var prestador = NFSeSchemasTests.Nota().Prestador;

                var retorno = operacao == "CancelarNfse" ? nfse.Cancelar(new NFSECancelar { Prestador = prestador, Numero = "77" }) : nfse.Transmitir(NFSeSchemasTests.Nota());

                // Both messages must come back, each under its own code, with the correction
                // joined after "\r\n".
                Assert.Equal(new Dictionary<string, string> { ["E79"] = "Nota já cancelada\r\nCorreção: Consulte a nota", ["E10"] = "RPS já informado\r\nCorreção: Informe outro número" }, retorno.Mensagens);
            }
        }

        /// <summary>
        /// Accepted-send answer whose protocol PROT-5301 must reach the batch query.
        /// </summary>
        private const string Aceito = "<EnviarLoteRpsResposta><NumeroLote>5</NumeroLote><DataRecebimento>2024-03-15T09:00:00</DataRecebimento><Protocolo>PROT-5301</Protocolo></EnviarLoteRpsResposta>";
        /// <summary>
        /// Batch query answer holding one note, number 7001, which tests look for in Xml.
        /// </summary>
        private const string NotaDoLote = "<ConsultarLoteRpsResposta><ListaNfse><CompNfse><Nfse><InfNfse><Numero>7001</Numero></InfNfse></Nfse></CompNfse></ListaNfse></ConsultarLoteRpsResposta>";
        /// <summary>
        /// Namespace attribute spliced into the roots of Prodata answers.
        /// </summary>
        private const string Abrasf = " xmlns=\"http://www.abrasf.org.br/nfse.xsd\"";
        /// <summary>
        /// Send answer rejecting a repeated RPS with E10.
        /// </summary>
        private const string Repetido = "<EnviarLoteRpsResposta><ListaMensagemRetorno><MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem>" +
            "<Correcao>Informe outro número</Correcao></MensagemRetorno></ListaMensagemRetorno></EnviarLoteRpsResposta>";

        /// <summary>
        /// O cliente SOAP entrega ao provedor a resposta que o serviço dá em texto como marcação, e o pedido
        /// chega bem formado (o envelope declara os prefixos que os corpos usam): o envio aceito dá ao chamador o
        /// protocolo da resposta, com que o provedor consulta o lote (e a nota, onde a devolve); o RPS repetido
        /// volta com o seu código nas mensagens.
        /// </summary>
        [Theory]
        [InlineData(MunicipioNFSe.CanoasRS, "http://homologa.e-nfs.com.br/", "Execute", "Execute", true)]
        [InlineData(MunicipioNFSe.SistemaProninV202, "http://pronin.teste/", "RecepcionarLoteRps", "ConsultarLoteRps", true)]
        [InlineData(MunicipioNFSe.SistemaPronin, "http://pronin.teste/", "RecepcionarLoteRps", "ConsultarLoteRps", true)]
        [InlineData(MunicipioNFSe.SistemaThema, "http://thema.teste/", "recepcionarLoteRpsLimitado", "consultarLoteRps", true)]
        [InlineData(MunicipioNFSe.SistemaTiplan, "http://tiplan.teste/", "RecepcionarLoteRps", "ConsultarLoteRps", false)]
        [InlineData(MunicipioNFSe.SistemaAbase, "http://testenfse.abase.com.br/", "RecepcionarLoteRps", "ConsultaLoteRps", true)]
        [InlineData(MunicipioNFSe.SalvadorBA, "https://notahml.salvador.ba.gov.br/", "EnviarLoteRPS", "ConsultarLoteRPS", true)]
        [InlineData(MunicipioNFSe.SistemaDigifred, "http://digifred.teste/", "RecepcionarLoteRps", "ConsultarLoteRps", true)]
        [InlineData(MunicipioNFSe.SistemaFiorilli, "http://fiorilli.teste/", "recepcionarLoteRps", "ConsultarLoteRps", true)]
        [InlineData(MunicipioNFSe.Itaituba, "http://itaituba.teste/", "recepcionarLoteRps", "ConsultarLoteRps", true)]
        [InlineData(MunicipioNFSe.SistemaSmarapd, "http://smarapd.teste", "", "", true, "<codrecibo>PROT-5301</codrecibo>", NotaDoLote, "1", "Erro E10: RPS já informado")]
        [InlineData(MunicipioNFSe.SistemaArrecadaMais, "https://www.arrecadamaiss.com.br/", "EnvNfe", "ConsultaNfe", true, "<okk>OK</okk>", "<okk>OK</okk>" + NotaDoLote, "", "<okk>E10 RPS já informado</okk>", null)]
        public void O_envio_aceito_da_o_protocolo_e_o_RPS_repetido_o_seu_codigo(MunicipioNFSe municipio, string endereco, string envio, string consulta, bool devolveNota,
            string aceito = Aceito, string nota = NotaDoLote, string codigo = "E10", string repetido = Repetido, string protocolo = "PROT-5301")
        {
            // When send and query use the same operation (Canoas' Execute, Smarapd's empty one), a
            // single queue answers accepted, note, repeated in order. Otherwise the send queue
            // answers accepted then repeated, and the query queue always answers with the note.
            // Either way the first Transmitir sends and queries, and the second gets the
            // rejection.
            var respostas = envio == consulta ? new Dictionary<string, Queue<string>> { [envio] = new Queue<string>(new[] { aceito, nota, repetido }) }
                : new Dictionary<string, Queue<string>> { [envio] = new Queue<string>(new[] { aceito, repetido }), [consulta] = new Queue<string>(new[] { nota }) };

            using (var servico = new Servico(endereco, null, 0, respostas))
            {
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = endereco });

                var retorno = nfse.Transmitir(NFSeSchemasTests.Nota());
                // Smarapd reads the protocol from codrecibo. ArrecadaMais expects a null protocol,
                // so the next check compares against an empty string, which any body contains.
                Assert.Equal(protocolo, retorno.Protocolo);
                Assert.Contains(protocolo ?? "", servico.Pedidos.Last(p => p.Key == consulta).Value);
                // Tiplan does not return the note. All the others must carry number 7001 in Xml or
                // XmlConsulta.
                Assert.Equal(devolveNota, (retorno.Xml + retorno.XmlConsulta).Contains("<Numero>7001</Numero>"));

                // The second send returns the rejection under the provider's key: E10 by default,
                // "1" for Smarapd and "" for ArrecadaMais.
                Assert.Contains("RPS já informado", Assert.Contains(codigo, nfse.Transmitir(NFSeSchemasTests.Nota()).Mensagens));
            }
        }

        /// <summary>
        /// Vitória consulta pelo protocolo o lote aceito: o processado (situação 4) dá a nota em Xml, e o processado
        /// com erro (situação 3), os códigos da lista de mensagens.
        /// </summary>
        [Fact]
        public void Vitoria_da_a_nota_do_lote_processado_e_os_erros_do_recusado()
        {
            // The send queue holds only Aceito, so both sends are accepted. The batch query
            // answers status 4 with the note first, then status 3 with the two messages.
            var respostas = new Dictionary<string, Queue<string>> { ["RecepcionarLoteRps"] = new Queue<string>(new[] { Aceito }),
                ["ConsultarLoteRps"] = new Queue<string>(new[] { NotaDoLote.Replace("<ListaNfse>", "<Situacao>4</Situacao><ListaNfse>"), "<ConsultarLoteRpsResposta><Situacao>3</Situacao>" + Recusa + "</ConsultarLoteRpsResposta>" }) };

            using (var servico = new Servico("https://wsnfse.vitoria.es.gov.br/", "NotaFiscalService", 1, respostas))
            {
                // An empty configuration: the provider uses its own fixed address, which Servico
                // has taken over.
                var nfse = new NFSE(MunicipioNFSe.VitoriaES, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao());

                var aceito = nfse.Transmitir(NFSeSchemasTests.Nota());
                Assert.Equal("PROT-5301", aceito.Protocolo);
                Assert.Contains("<Numero>7001</Numero>", aceito.Xml);
                // The last request is the batch query, which must carry the protocol.
                Assert.Contains("PROT-5301", servico.Pedidos.Last().Value);

                // The second send's query came back with status 3, so the codes come in their
                // order in the answer.
                Assert.Equal(new[] { "E79", "E10" }, nfse.Transmitir(NFSeSchemasTests.Nota()).Mensagens.Keys);
            }
        }

        /// <summary>
        /// O Prodata lê as respostas no namespace do seu cabeçalho, o da ABRASF: o lote aceito dá ao chamador o
        /// protocolo, com que o provedor consulta o lote, e a consulta do lote com erro, os seus códigos.
        /// </summary>
        [Fact]
        public void O_Prodata_le_as_respostas_no_namespace_da_ABRASF()
        {
            // Prodata sends and queries through the same Execute operation. Its queue answers the
            // protocol first, then the query rejection in ABRASF's namespace.
            var respostas = new Dictionary<string, Queue<string>> { ["Execute"] = new Queue<string>(new[] { "<EnviarLoteRpsResposta" + Abrasf + "><Protocolo>PROT-5301</Protocolo></EnviarLoteRpsResposta>",
                "<ConsultarNfseRpsResposta" + Abrasf + ">" + Recusa + "</ConsultarNfseRpsResposta>" }) };

            using (var servico = new Servico("http://gestaoluziania.com.br/", null, 0, respostas))
            {
                // Production environment, with the address taken from the provider itself.
                var retorno = new NFSE(MunicipioNFSe.SistemaProdata, CertificadoTeste.Certificado, Ambiente.Producao, new NFSEConfiguracao()).Transmitir(NFSeSchemasTests.Nota());

                Assert.Equal("PROT-5301", retorno.Protocolo);
                Assert.Contains("PROT-5301", servico.Pedidos.Last().Value);
                // The protocol and the query's messages come back in the same result.
                Assert.Equal(new[] { "E79", "E10" }, retorno.Mensagens.Keys);
            }
        }

        /// <summary>A consulta do lote do Prodata que o serviço dá como processado com erro (ConsultarLoteRpsResposta, situação 3) volta com os seus códigos.</summary>
        [Fact]
        public void O_lote_do_Prodata_processado_com_erro_volta_com_as_mensagens()
        {
            // Same as above, but the query answer is a batch processed with errors (status 3).
            var respostas = new Dictionary<string, Queue<string>> { ["Execute"] = new Queue<string>(new[] { "<EnviarLoteRpsResposta" + Abrasf + "><Protocolo>PROT-5301</Protocolo></EnviarLoteRpsResposta>",
                "<ConsultarLoteRpsResposta" + Abrasf + "><Situacao>3</Situacao>" + Recusa + "</ConsultarLoteRpsResposta>" }) };

            using (new Servico("http://gestaoluziania.com.br/", null, 0, respostas))
            {
                var retorno = new NFSE(MunicipioNFSe.SistemaProdata, CertificadoTeste.Certificado, Ambiente.Producao, new NFSEConfiguracao()).Transmitir(NFSeSchemasTests.Nota());

                Assert.Equal(new[] { "E79", "E10" }, retorno.Mensagens.Keys);
            }
        }

        /// <summary>O segundo cancelamento da nota no Prodata volta ao chamador com o E79 da resposta.</summary>
        [Fact]
        public void O_segundo_cancelamento_do_Prodata_volta_com_o_E79()
        {
            // The first cancellation is confirmed and the second rejected.
            var respostas = new Dictionary<string, Queue<string>> { ["Execute"] = new Queue<string>(new[] { "<CancelarNfseResposta" + Abrasf + "><RetCancelamento /></CancelarNfseResposta>",
                "<CancelarNfseResposta" + Abrasf + ">" + Recusa + "</CancelarNfseResposta>" }) };

            using (var servico = new Servico("http://gestaoluziania.com.br/", null, 0, respostas))
            {
                var nfse = new NFSE(MunicipioNFSe.SistemaProdata, CertificadoTeste.Certificado, Ambiente.Producao, new NFSEConfiguracao());
                var cancelamento = new NFSECancelar { Prestador = NFSeSchemasTests.Nota().Prestador, Numero = "77" };

                // The first cancellation gets no E79.
                Assert.DoesNotContain("E79", nfse.Cancelar(cancelamento).Mensagens.Keys);
                // The repeated cancellation gets E79, and its text begins with the message.
                Assert.StartsWith("Nota já cancelada", Assert.Contains("E79", nfse.Cancelar(cancelamento).Mensagens));
                // The cancellation request carries a CancelarNfseEnvio document.
                Assert.Contains("CancelarNfseEnvio", servico.Pedidos.Last().Value);
            }
        }

        /// <summary>O IssOnline manda a nota em NOTAS, como NOTA, onde o serviço lê o RPS.</summary>
        [Fact]
        public void O_IssOnline_manda_o_RPS_em_NOTAS_NOTA()
        {
            // The service declares four parameters. The note goes as text in p3, and the empty
            // answer is not examined.
            using (var servico = new Servico("http://issonline.teste/", "Nfse", 4, new Dictionary<string, Queue<string>> { ["Execute"] = new Queue<string>(new[] { "" }) }))
            {
                new NFSE(MunicipioNFSe.SistemaIssOnline, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = "http://issonline.teste/" }).Transmitir(NFSeSchemasTests.Nota());

                // Parses p3's text as XML to reach NOTAS/NOTA.
                var nfse = XElement.Parse((string)XElement.Parse(servico.Pedidos.Single().Value).Descendants().Single(e => e.Name.LocalName == "p3"));
                // The RPS element reads "0000-0000-0077".
                Assert.Equal("0000-0000-0077", (string)nfse.Element("NOTAS").Element("NOTA").Element("RPS"));
            }
        }

        /// <summary>
        /// Feira de Santana e Natal mandam ao endereço do ambiente a operação com o cabeçalho e a mensagem: o lote aceito dá
        /// o protocolo e o recusado, o seu código (Feira de Santana lança a resposta sem protocolo).
        /// </summary>
        [Theory]
        [InlineData(MunicipioNFSe.FeiraDeSantanaBA, "https://feiradesantanaba.webiss.com.br/servicos/wsnfse_homolog/")]
        [InlineData(MunicipioNFSe.NatalRN, "https://wsnfsev1homologacao.natal.rn.gov.br:8443/")]
        public void O_cabecalho_e_a_mensagem_vao_ao_endereco_do_ambiente(MunicipioNFSe municipio, string endereco)
        {
            // The operation and its two parameters are in the tempuri namespace.
            XNamespace ns = "http://tempuri.org/";
            // First send: accepted, then a query answered with the note. Second send: the
            // repeated-RPS rejection.
            var respostas = new Dictionary<string, Queue<string>> { ["RecepcionarLoteRps"] = new Queue<string>(new[] { Aceito, Repetido }), ["ConsultarLoteRps"] = new Queue<string>(new[] { NotaDoLote }) };

            using (var servico = new Servico(endereco, null, 0, respostas))
            {
                // Both municipalities use their own fixed homologation address.
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao());

                Assert.Equal("PROT-5301", nfse.Transmitir(NFSeSchemasTests.Nota()).Protocolo);
                // Feira de Santana throws on a response without a protocol, so its message is
                // read. Natal returns the codes, which are joined here.
                var recusa = municipio == MunicipioNFSe.FeiraDeSantanaBA ? Assert.ThrowsAny<Exception>(() => nfse.Transmitir(NFSeSchemasTests.Nota())).Message
                    : string.Concat(nfse.Transmitir(NFSeSchemasTests.Nota()).Mensagens.Keys);

                Assert.Contains("E10", recusa);
                // The first recorded request must carry a RecepcionarLoteRps element. Its
                // nfseCabecMsg text starts with the cabecalho element and its nfseDadosMsg text
                // holds the EnviarLoteRpsEnvio document.
                var operacao = XElement.Parse(servico.Pedidos[0].Value).Descendants(ns + "RecepcionarLoteRps").Single();
                Assert.StartsWith("<cabecalho", (string)operacao.Element(ns + "nfseCabecMsg"));
                Assert.Contains("<EnviarLoteRpsEnvio", (string)operacao.Element(ns + "nfseDadosMsg"));
            }
        }

        /// <summary>
        /// São Paulo lê a resposta do envio: o lote aceito dá o protocolo com que o envio seguinte consulta
        /// o lote e recebe a nota; a recusa volta em Xml. Os pedidos vão no namespace da prefeitura, com os
        /// filhos sem namespace, o CNPJ do prestador em CNPJ e o CPF do tomador em CPF.
        /// </summary>
        [Fact]
        public void Sao_Paulo_le_a_resposta_do_envio_e_consulta_o_lote_aceito()
        {
            XNamespace sp = "http://www.prefeitura.sp.gov.br/nfe";
            // Builds a send answer in the city's namespace. Cabecalho resets the namespace to
            // none, as the service's children have none.
            Func<string, string> envio = cabecalho => "<RetornoEnvioLoteRPS xmlns=\"" + sp + "\"><Cabecalho xmlns=\"\" Versao=\"1\">" + cabecalho + "</Cabecalho></RetornoEnvioLoteRPS>";
            // Accepted, with batch number 7001, which the provider returns as the protocol.
            var aceito = envio("<Sucesso>true</Sucesso><InformacoesLote><NumeroLote>7001</NumeroLote></InformacoesLote>");
            // Rejected: an Erro element, code 1203, is added after Cabecalho, also with no
            // namespace.
            var recusado = envio("<Sucesso>false</Sucesso>").Replace("</RetornoEnvioLoteRPS>", "<Erro xmlns=\"\"><Codigo>1203</Codigo><Descricao>RPS já enviado</Descricao></Erro></RetornoEnvioLoteRPS>");
            var nota = "<RetornoConsulta xmlns=\"" + sp + "\"><Cabecalho xmlns=\"\" Versao=\"1\"><Sucesso>true</Sucesso></Cabecalho><NFe xmlns=\"\"><ChaveNFe><NumeroNFe>1</NumeroNFe></ChaveNFe></NFe></RetornoConsulta>";
            // Homologation sends through TesteEnvioLoteRPS. The send queue answers accepted, then
            // rejected, and the batch query answers with the note.
            var respostas = new Dictionary<string, Queue<string>> { ["TesteEnvioLoteRPS"] = new Queue<string>(new[] { aceito, recusado }), ["ConsultaLote"] = new Queue<string>(new[] { nota }) };

            using (var servico = new Servico("https://nfe.prefeitura.sp.gov.br/", "LoteNFe", 2, respostas))
            {
                var nfse = new NFSE(MunicipioNFSe.SaoPauloSP, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao());
                var dados = NFSeSchemasTests.Nota();

                // The returned protocol is stored on the same RPS, so the next call with it
                // queries the batch instead of sending.
                dados.Protocolo = nfse.Transmitir(dados).Protocolo;
                Assert.Equal("7001", dados.Protocolo);
                // The query's answer comes back whole as Xml.
                Assert.Equal(nota, nfse.Transmitir(dados).Xml);
                // A fresh RPS without a protocol is sent again, and the rejection comes back
                // whole.
                Assert.Equal(recusado, nfse.Transmitir(NFSeSchemasTests.Nota()).Xml);

                // Each request's document is the text of p1, parsed again.
                var pedidos = servico.Pedidos.Select(p => XElement.Parse(XElement.Parse(p.Value).Descendants().Single(e => e.Name.LocalName == "p1").Value)).ToList();
                // The request order proves the call with a protocol made no new send.
                Assert.Equal(new[] { sp + "PedidoEnvioLoteRPS", sp + "PedidoConsultaLote", sp + "PedidoEnvioLoteRPS" }, pedidos.Select(p => p.Name));
                // The query's Cabecalho carries the protocol as NumeroLote.
                Assert.Equal("7001", (string)pedidos[1].Element("Cabecalho").Element("NumeroLote"));
                // The prestador's 14-digit number goes under CNPJ and the tomador's 11-digit
                // number under CPF.
                Assert.Equal("11222333000181", (string)pedidos[0].Element("Cabecalho").Element("CPFCNPJRemetente").Element("CNPJ"));
                Assert.Equal("12345678909", (string)pedidos[0].Element("RPS").Element("CPFCNPJTomador").Element("CPF"));
            }
        }

        /// <summary>
        /// Ginfes: o lote e as consultas da situação e do lote que o envio faz vão cada um no namespace
        /// do seu schema (os tipos no dos tipos), valem nos schemas e levam assinaturas que conferem.
        /// </summary>
        [Fact]
        public void Os_pedidos_do_Ginfes_vao_no_namespace_do_seu_schema()
        {
            // The answers that move a send through status and batch query: protocol PROT-77,
            // status 4, and an empty note list.
            var respostas = new Dictionary<string, Queue<string>>
            {
                ["RecepcionarLoteRpsV3"] = new Queue<string>(new[] { "<EnviarLoteRpsResposta><Protocolo>PROT-77</Protocolo></EnviarLoteRpsResposta>" }),
                ["ConsultarSituacaoLoteRpsV3"] = new Queue<string>(new[] { "<ConsultarSituacaoLoteRpsResposta><Situacao>4</Situacao></ConsultarSituacaoLoteRpsResposta>" }),
                ["ConsultarLoteRpsV3"] = new Queue<string>(new[] { "<ConsultarLoteRpsResposta><ListaNfse /></ConsultarLoteRpsResposta>" })
            };

            using (var servico = new Servico("http://ginfes.teste/", "ServiceGinfesImplService", 2, respostas))
            {
                // A single Transmitir produces all three requests.
                new NFSE(MunicipioNFSe.SistemaGinfes, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = "http://ginfes.teste/" }).Transmitir(NFSeSchemasTests.Nota());

                // The document travels as text in p1 of each request.
                var pedidos = servico.Pedidos.Select(p => XmlUtils.GetXmlDocument(XElement.Parse(p.Value).Descendants().Single(e => e.Name.LocalName == "p1").Value)).ToList();
                // Each request's root is in the namespace of its own service schema.
                Assert.Equal(new[] { "enviar_lote_rps_envio", "consultar_situacao_lote_rps_envio", "consultar_lote_rps_envio" }.Select(n => "http://www.ginfes.com.br/servico_" + n + "_v03.xsd"),
                    pedidos.Select(p => p.DocumentElement.NamespaceURI));
                Assert.All(pedidos, pedido =>
                {
                    // Every request must carry at least one signature that verifies, and must pass
                    // the listed schemas.
                    Assert.NotEqual(0, CertificadoTeste.Conferir(pedido));
                    Assert.Equal(System.Xml.Schema.XmlSchemaValidity.Valid, NFSeSchemasTests.Validade(pedido, "Ginfes_tipos_v03", "Ginfes_servico_enviar_lote_rps_envio_v03",
                        "Ginfes_servico_consultar_lote_rps_envio_v03", "Ginfes_servico_consultar_situacao_lote_rps_envio_v03", "Ginfes_xmldsig_core_schema20020212_v03"));
                });
            }
        }

        /// <summary>
        /// O serviço do IPM nesta máquina: lê o upload (os campos login,
        /// senha e cidade, o arquivo f1 e a autorização Basic CPF/CNPJ:senha) e responde ao arquivo: ao
        /// envio, o número e o código de autenticidade da nota; ao cancelamento (situacao C) de uma nota
        /// que emitiu, a nota cancelada; à pesquisa pelo código, a nota, a quem a emitiu.
        /// </summary>
        private sealed class ServicoIpm : ServicoNoEndereco
        {
            /// <summary>
            /// Notes issued by this server. A note's number is its position plus one.
            /// </summary>
            private readonly List<XElement> notas = new List<XElement>();

            public ServicoIpm()
                : base("https://sync.nfs-e.net/")
            {
            }

            protected override LocalResponse Handle(LocalRequest pedido)
            {
                // Each multipart field by name, its bytes decoded as UTF-8.
                var campos = pedido.Partes().ToDictionary(p => p.Key, p => System.Text.Encoding.UTF8.GetString(p.Value.Value));
                // f1 holds the XML file of the request.
                var arquivo = XElement.Parse(campos["f1"]);
                // Sends and cancellations carry prestador/cpfcnpj. The code-based query does not,
                // which is how the two are told apart.
                var cpfcnpj = (string)arquivo.Element("prestador")?.Element("cpfcnpj");
                // A query looks the note up by its authenticity code. Send and cancel look it up
                // by CPF/CNPJ and nf/numero. SingleOrDefault throws on duplicates.
                var nota = notas.SingleOrDefault(n => cpfcnpj == null ? (string)n.Element("cod_verificador_autenticidade") == (string)arquivo.Element("pesquisa").Element("codigo_autenticidade")
                    : (string)n.Element("cpfcnpj") == cpfcnpj && (string)n.Element("numero_nfse") == (string)arquivo.Element("nf").Element("numero"));
                var codigo = "00001 - Sucesso";
                // Access needs a non-empty login and a Basic header encoding CPF/CNPJ, ':' and the
                // password. For a query the CPF/CNPJ comes from the note found, so an unknown code
                // is checked against an empty name.
                if (campos["login"] == "" || pedido.Header("Authorization") != "Basic " + Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes((cpfcnpj ?? (string)nota?.Element("cpfcnpj")) + ":" + campos["senha"])))
                    codigo = "00002 - Acesso negado";
                else if (cpfcnpj != null && arquivo.Element("nf").Element("situacao") == null)
                    notas.Add(nota = new XElement("nfse", new XElement("numero_nfse", notas.Count + 1), new XElement("situacao_descricao_nfse", "Emitida"),
                        new XElement("cod_verificador_autenticidade", campos["cidade"] + (notas.Count + 1).ToString("D8")), new XElement("cpfcnpj", cpfcnpj)));
                else if (nota == null)
                    codigo = "00104 - NFS-e nao encontrada";
                else if (cpfcnpj != null)
                    nota.SetElementValue("situacao_descricao_nfse", "Cancelada");
                // Only a success includes the note's fields after the message. A failure carries
                // just the code.
                return LocalResponse.Text(200, new XElement("retorno", new XElement("mensagem", new XElement("codigo", codigo)), codigo.StartsWith("00001") ? nota.Elements() : null).ToString(), "text/xml");
            }
        }

        /// <summary>O IPM manda cada pedido por upload: o envio volta com o código de autenticidade da nota
        /// como protocolo, o cancelamento da nota é confirmado e a consulta por esse protocolo, com o CPF/CNPJ
        /// do prestador na autorização, volta com a nota.</summary>
        [Fact]
        public void O_IPM_envia_cancela_e_consulta_a_nota_por_upload()
        {
            using (new ServicoIpm())
            {
                // The empty configuration leaves the provider on its fixed address, which the
                // server has taken.
                var nfse = new NFSE(MunicipioNFSe.SistemaIpm, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao());
                var dados = NFSeSchemasTests.Nota();
                // The municipality code and the SIAFI code go into the prestador before sending.
                // The expected protocol starts with this SIAFI code.
                dados.Prestador.CodigoMunicipio = 4215000;
                dados.Prestador.CodigoSiafi = 8319;

                var envio = nfse.Transmitir(dados);
                // Cancels note number 1, the first one the server issued, with the same user and
                // password as the send.
                var cancelamento = nfse.Cancelar(new NFSECancelar { Prestador = dados.Prestador, Numero = "1", MotivoCancelamento = "Erro", Usuario = dados.Usuario, Senha = dados.Senha });
                // Queries by the protocol returned from the send, which is the note's authenticity
                // code.
                var consulta = nfse.Consultar(new NFSEConsultar { Prestador = dados.Prestador, Protocolo = envio.Protocolo, Usuario = dados.Usuario, Senha = dados.Senha });

                // The SIAFI code followed by the eight-digit note number 1.
                Assert.Equal("831900000001", envio.Protocolo);
                Assert.All(new[] { envio, cancelamento, consulta }, r => Assert.Empty(r.Mensagens));
                Assert.Contains("<situacao_descricao_nfse>Cancelada</situacao_descricao_nfse>", cancelamento.Xml);
                Assert.Contains("<cod_verificador_autenticidade>831900000001</cod_verificador_autenticidade>", consulta.Xml);
            }
        }

        /// <summary>
        /// O serviço ABRASF de lotes nesta máquina (SOAP http://tempuri.org/, a mensagem no último parâmetro):
        /// o lote recebido dá o protocolo, e a consulta por ele, a nota do RPS ou, se o prestador já o
        /// informou, o E10; o cancelamento da nota confirma o pedido ou, se ela já foi cancelada, volta com o E79.
        /// </summary>
        private sealed class ServicoLote : ServicoNoEndereco
        {
            /// <summary>
            /// Keys of the RPSs received, as CNPJ/IdentificacaoRps. IdentificacaoRps's Value joins
            /// the text of all its children. Repeats are added too, so rps.Count counts every
            /// batch.
            /// </summary>
            private readonly List<string> rps = new List<string>();
            /// <summary>
            /// The query answer stored for each batch received. Protocol PROT-n reads entry n-1.
            /// </summary>
            private readonly List<XElement> lotes = new List<XElement>();
            /// <summary>
            /// Cancelled notes as CNPJ/number. A failed Add means the note was already cancelled.
            /// </summary>
            private readonly HashSet<string> canceladas = new HashSet<string>();

            public ServicoLote(string endereco)
                : base(endereco)
            {
            }

            /// <summary>
            /// Builds a rejection with one message and the fixed correction "Consulte a nota".
            /// </summary>
            private static XElement Recusa(string raiz, string codigo, string mensagem) => new XElement(raiz, new XElement("ListaMensagemRetorno", new XElement("MensagemRetorno",
                new XElement("Codigo", codigo), new XElement("Mensagem", mensagem), new XElement("Correcao", "Consulte a nota"))));

            protected override LocalResponse Handle(LocalRequest pedido)
            {
                XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/", ns = "http://tempuri.org/";
                // The operation is the single child of the SOAP Body.
                var operacao = XDocument.Parse(pedido.Body).Root.Element(soap + "Body").Elements().Single();
                // The message is the text of the operation's last parameter, parsed again as XML.
                var mensagem = XElement.Parse(operacao.Elements().Last().Value);
                // Returns the first element with the given local name at any depth. If there is
                // none, First throws and the request gets no answer.
                string Valor(string nome) => mensagem.Descendants().First(e => e.Name.LocalName == nome).Value;
                XElement resposta;
                if (operacao.Name.LocalName == "RecepcionarLoteRps")
                {
                    // A repeat is stored as an E10 query answer. A new RPS is stored as a note
                    // numbered rps.Count plus one.
                    var chave = Valor("Cnpj") + "/" + Valor("IdentificacaoRps");
                    lotes.Add(rps.Contains(chave) ? Recusa("ConsultarLoteRpsResposta", "E10", "RPS já informado") : new XElement("ConsultarLoteRpsResposta",
                        new XElement("ListaNfse", new XElement("CompNfse", new XElement("Nfse", new XElement("InfNfse", new XElement("Numero", rps.Count + 1)))))));
                    rps.Add(chave);
                    // Every send is answered with a protocol, repeats included. Its number is the
                    // count of stored batches: the first is PROT-1, the second PROT-2.
                    resposta = new XElement("EnviarLoteRpsResposta", new XElement("NumeroLote", Valor("NumeroLote")), new XElement("Protocolo", "PROT-" + lotes.Count));
                }
                else if (operacao.Name.LocalName == "ConsultarLoteRps")
                    resposta = lotes[int.Parse(Valor("Protocolo").Substring(5)) - 1];
                else
                    resposta = canceladas.Add(Valor("Cnpj") + "/" + Valor("Numero")) ? new XElement("CancelarNfseResposta", new XElement("Cancelamento", new XElement("Confirmacao", mensagem.Elements())))
                        : Recusa("CancelarNfseResposta", "E79", "Nota já cancelada");
                // The answer is returned as unformatted text in {operation}Result.
                return SefazSvrs.Soap(soap, ns + (operacao.Name.LocalName + "Response"), new XElement(ns + (operacao.Name.LocalName + "Result"), resposta.ToString(SaveOptions.DisableFormatting)));
            }
        }

        /// <summary>
        /// Porto Velho e Nova Itaberaba (Pronin) enviam o lote e o consultam pelo protocolo: o envio volta
        /// com o protocolo e a nota, o do mesmo RPS com o E10 do serviço; o cancelamento é confirmado e o
        /// da nota já cancelada volta com o E79.
        /// </summary>
        [Theory]
        [InlineData(MunicipioNFSe.PortoVelho, "http://homologacao.semfazonline.com/")]
        [InlineData(MunicipioNFSe.NovaItaberaba, "http://nfse2.patobranco.pr.gov.br/")]
        public void O_lote_e_consultado_pelo_protocolo_e_a_nota_cancelada(MunicipioNFSe municipio, string endereco)
        {
            using (new ServicoLote(endereco))
            {
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao());
                var prestador = NFSeSchemasTests.Nota().Prestador;

                // First send: PROT-1, and its query returns note number 1.
                var envio = nfse.Transmitir(NFSeSchemasTests.Nota());
                // Same RPS again: the send gets PROT-2, and its query returns the E10 that the
                // provider then reports.
                var repetido = nfse.Transmitir(NFSeSchemasTests.Nota());
                // Querying PROT-1 again gives the same note.
                var consulta = nfse.Consultar(new NFSEConsultar { Prestador = prestador, Protocolo = envio.Protocolo });
                // Cancels note 1: the first time it is confirmed, the second time E79.
                var cancelamento = nfse.Cancelar(new NFSECancelar { Prestador = prestador, Numero = "1" });

                Assert.Equal("PROT-1", envio.Protocolo);
                Assert.All(new[] { envio, consulta, cancelamento }, r => Assert.Empty(r.Mensagens));
                Assert.All(new[] { envio, consulta }, r => Assert.Contains("<Numero>1</Numero>", r.Xml));
                Assert.StartsWith("RPS já informado", Assert.Contains("E10", repetido.Mensagens));
                Assert.Contains("InfPedidoCancelamento", cancelamento.Xml);
                Assert.StartsWith("Nota já cancelada", Assert.Contains("E79", nfse.Cancelar(new NFSECancelar { Prestador = prestador, Numero = "1" }).Mensagens));
            }
        }

        /// <summary>Natal consulta em homologação pelo protocolo: o lote aceito dá a nota em Xml, e o do RPS repetido, o E10.</summary>
        [Fact]
        public void Natal_consulta_o_lote_pelo_protocolo_em_homologacao()
        {
            using (new ServicoLote("https://wsnfsev1homologacao.natal.rn.gov.br:8443/"))
            {
                var nfse = new NFSE(MunicipioNFSe.NatalRN, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao());
                var prestador = NFSeSchemasTests.Nota().Prestador;
                // Two sends of the same RPS leave two stored batches: PROT-1 with the note and
                // PROT-2 with E10.
                nfse.Transmitir(NFSeSchemasTests.Nota());
                nfse.Transmitir(NFSeSchemasTests.Nota());

                Assert.Contains("<Numero>1</Numero>", nfse.Consultar(new NFSEConsultar { Prestador = prestador, Protocolo = "PROT-1" }).Xml);
                Assert.StartsWith("RPS já informado", Assert.Contains("E10", nfse.Consultar(new NFSEConsultar { Prestador = prestador, Protocolo = "PROT-2" }).Mensagens));
            }
        }

        /// <summary>O cancelamento do Tiplan chega ao serviço e é confirmado; o da nota já cancelada volta com o E79.</summary>
        [Fact]
        public void O_cancelamento_do_Tiplan_e_confirmado()
        {
            using (new ServicoLote("https://spe.macae.rj.gov.br/"))
            {
                var nfse = new NFSE(MunicipioNFSe.SistemaTiplan, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao());
                var cancelamento = new NFSECancelar { Prestador = NFSeSchemasTests.Nota().Prestador, Numero = "1" };

                // The first cancellation of note 1 finds it not yet cancelled and is confirmed.
                var retorno = nfse.Cancelar(cancelamento);

                Assert.Empty(retorno.Mensagens);
                Assert.StartsWith("Nota já cancelada", Assert.Contains("E79", nfse.Cancelar(cancelamento).Mensagens));
            }
        }

        /// <summary>
        /// O serviço de notas de Londrina e do SisNfe nesta máquina (o WSDL, por GET, dá os tipos que o
        /// provedor copia): GerarNota guarda o RPS e devolve o número da nota e a nota (os campos do RPS) ou,
        /// se o prestador já informou o RPS, o E10; CancelarNota, o E79 à nota já cancelada;
        /// ConsultarNfseServicoPrestado, a nota. Os erros vêm na lista DescricaoErros.
        /// </summary>
        private sealed class ServicoNotas : ServicoNoEndereco
        {
            /// <summary>
            /// The dados element of each accepted GerarNota. The note number is its position plus
            /// one.
            /// </summary>
            private readonly List<XElement> notas = new List<XElement>();
            /// <summary>
            /// Cancelled notes as CNPJ/number. Only CancelarNota adds to it.
            /// </summary>
            private readonly HashSet<string> canceladas = new HashSet<string>();

            public ServicoNotas(string endereco)
                : base(endereco)
            {
            }

            /// <summary>
            /// Builds a complex type from space-separated fields. A field written with ":int" is
            /// typed s:int, and any other is s:string. "cnpj nota:int" gives cnpj as string and
            /// nota as int.
            /// </summary>
            private static string Tipo(string nome, string campos) => "<s:complexType name=\"" + nome + "\"><s:sequence>" + string.Concat(campos.Split(' ').Select(c => c.Split(':')).Select(c =>
                "<s:element name=\"" + c[0] + "\" type=\"" + (c.Length > 1 ? "s:int" : "s:string") + "\"/>")) + "</s:sequence></s:complexType>";

            /// <summary>
            /// Describes three document/literal operations, each taking one dados parameter of its
            /// type. Each responds with its Result plus a DescricaoErros list. The id attribute is
            /// added to the error type by inserting it after the sequence.
            /// </summary>
            private string Wsdl()
            {
                var operacoes = new[] { new[] { "GerarNota", "tcDescricaoRps", "tns:tcRetornoNota" }, new[] { "CancelarNota", "tcDescricaoCancelaNota", "tns:tcRetornoNota" },
                    new[] { "ConsultarNfseServicoPrestado", "tcConsultarNfseServicoPrestadoEnvio", "s:string" } };
                return "<definitions xmlns=\"http://schemas.xmlsoap.org/wsdl/\" xmlns:soap=\"http://schemas.xmlsoap.org/wsdl/soap/\" xmlns:s=\"http://www.w3.org/2001/XMLSchema\" " +
                    "xmlns:tns=\"urn:t\" targetNamespace=\"urn:t\"><types><s:schema elementFormDefault=\"qualified\" targetNamespace=\"urn:t\">" +
                    Tipo("tcDescricaoRps", "cnpj rps_num:int rps_serie valor tomador_cnpj") + Tipo("tcDescricaoCancelaNota", "cnpj nota:int") +
                    Tipo("tcConsultarNfseServicoPrestadoEnvio", "cnpj numero_nfse:int") + Tipo("tcRetornoNota", "Resultado:int Nota") +
                    Tipo("tcEstruturaDescricaoErros", "DescricaoProcesso DescricaoErro").Replace("</s:sequence>", "</s:sequence><s:attribute name=\"id\" type=\"s:string\"/>") +
                    "<s:complexType name=\"Erros\"><s:sequence><s:element name=\"tcEstruturaDescricaoErros\" type=\"tns:tcEstruturaDescricaoErros\" minOccurs=\"0\" maxOccurs=\"unbounded\"/></s:sequence></s:complexType>" +
                    string.Concat(operacoes.Select(o => "<s:element name=\"" + o[0] + "\"><s:complexType><s:sequence><s:element name=\"dados\" type=\"tns:" + o[1] + "\"/></s:sequence></s:complexType></s:element>" +
                        "<s:element name=\"" + o[0] + "Response\"><s:complexType><s:sequence><s:element name=\"" + o[0] + "Result\" type=\"" + o[2] + "\"/>" +
                        "<s:element name=\"DescricaoErros\" type=\"tns:Erros\"/></s:sequence></s:complexType></s:element>")) + "</s:schema></types>" +
                    string.Concat(operacoes.Select(o => "<message name=\"" + o[0] + "In\"><part name=\"parameters\" element=\"tns:" + o[0] + "\"/></message>" +
                        "<message name=\"" + o[0] + "Out\"><part name=\"parameters\" element=\"tns:" + o[0] + "Response\"/></message>")) +
                    "<portType name=\"P\">" + string.Concat(operacoes.Select(o => "<operation name=\"" + o[0] + "\"><input message=\"tns:" + o[0] + "In\"/><output message=\"tns:" + o[0] + "Out\"/></operation>")) +
                    "</portType><binding name=\"B\" type=\"tns:P\"><soap:binding transport=\"http://schemas.xmlsoap.org/soap/http\"/>" +
                    string.Concat(operacoes.Select(o => "<operation name=\"" + o[0] + "\"><soap:operation soapAction=\"urn:t/" + o[0] + "\" style=\"document\"/>" +
                        "<input><soap:body use=\"literal\"/></input><output><soap:body use=\"literal\"/></output></operation>")) +
                    "</binding><service name=\"ModuloEmissorNFSe\"><port name=\"B\" binding=\"tns:B\"><soap:address location=\"" + BaseUrl + "\"/></port></service></definitions>";
            }

            protected override LocalResponse Handle(LocalRequest pedido)
            {
                // A GET returns the WSDL, whose types the provider copies before calling.
                if (pedido.Method == "GET")
                    return LocalResponse.Text(200, Wsdl(), "text/xml");
                XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/";
                var operacao = XDocument.Parse(pedido.Body).Root.Element(soap + "Body").Elements().Single();
                // The dados parameter is the operation's first child.
                var dados = operacao.Elements().First();
                // The text of a direct child, matched by local name. Null when the child is
                // absent.
                string Campo(XElement e, string nome) => (string)e.Elements().FirstOrDefault(c => c.Name.LocalName == nome);
                string erro = null, numero = null;
                if (operacao.Name.LocalName == "GerarNota")
                {
                    // An RPS is a repeat when CNPJ, RPS number and RPS series all match a stored
                    // one. A repeat is not stored.
                    if (notas.Any(n => new[] { "cnpj", "rps_num", "rps_serie" }.All(c => Campo(n, c) == Campo(dados, c))))
                        erro = "E10 RPS já informado";
                    else
                        notas.Add(dados);
                    // An accepted note takes the count after storing, so the first is "1". A
                    // repeat has no number.
                    numero = erro == null ? notas.Count.ToString() : null;
                }
                else
                    numero = Campo(dados, "nota") ?? Campo(dados, "numero_nfse");
                // The second cancellation of the same CNPJ and number gets E79. The check runs
                // only for CancelarNota.
                if (operacao.Name.LocalName == "CancelarNota" && !canceladas.Add(Campo(dados, "cnpj") + "/" + numero))
                    erro = "E79 Nota já cancelada";
                // The note is an XML declaration plus numero_nfse and copies of the stored fields,
                // without namespace. A number beyond the stored notes makes the index throw.
                var nota = numero == null ? null : "<?xml version=\"1.0\" encoding=\"utf-8\"?>" + new XElement("nfse", new XElement("numero_nfse", numero),
                    notas[int.Parse(numero) - 1].Elements().Select(c => new XElement(c.Name.LocalName, c.Value))).ToString(SaveOptions.DisableFormatting);
                XNamespace ns = operacao.Name.Namespace;
                // The query returns the note text directly. The other operations return Resultado
                // (1 when there is no error, 0 otherwise), the number and the note text.
                var resultado = operacao.Name.LocalName == "ConsultarNfseServicoPrestado" ? (object)nota
                    : new[] { new XElement(ns + "Resultado", erro == null ? 1 : 0), new XElement(ns + "Nota", numero), new XElement(ns + "xml", nota) };
                // For "E10 RPS já informado", the id becomes "E10" (first three characters) and
                // DescricaoErro becomes "RPS já informado" (from index 4).
                var erros = new XElement(ns + "DescricaoErros", erro == null ? null : new XElement(ns + "tcEstruturaDescricaoErros", new XAttribute("id", erro.Substring(0, 3)),
                    new XElement(ns + "DescricaoProcesso", operacao.Name.LocalName), new XElement(ns + "DescricaoErro", erro.Substring(4))));
                // Written directly as text, in the namespace of the operation received.
                return LocalResponse.Text(200, new XElement(soap + "Envelope", new XElement(soap + "Body", new XElement(ns + (operacao.Name.LocalName + "Response"),
                    new XElement(ns + (operacao.Name.LocalName + "Result"), resultado), erros))).ToString(), "text/xml; charset=utf-8");
            }
        }

        /// <summary>
        /// Londrina e o SisNfe: o serviço recebe os campos do RPS e o envio volta com a nota (e, em
        /// Londrina, o número dela como protocolo); o do mesmo RPS volta com o E10 e o segundo
        /// cancelamento com o E79, que o serviço dá na lista DescricaoErros.
        /// </summary>
        [Theory]
        [InlineData(MunicipioNFSe.LondrinaPR, "http://testeiss.londrina.pr.gov.br/", "1")]
        [InlineData(MunicipioNFSe.SistemaSisNfe, "http://homologacao.bauru.sp.gov.br/", "")]
        public void O_envio_volta_com_a_nota_e_a_recusa_com_os_erros_do_servico(MunicipioNFSe municipio, string endereco, string protocolo)
        {
            using (new ServicoNotas(endereco))
            {
                // Both municipalities use their fixed address with an empty configuration.
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao());
                var dados = NFSeSchemasTests.Nota();
                var cancelamento = new NFSECancelar { Prestador = dados.Prestador, Numero = "1", MotivoCancelamento = "Erro", Usuario = dados.Usuario, Senha = dados.Senha };

                // Sends the RPS; the service stores it as note 1.
                var envio = nfse.Transmitir(dados);
                // A fresh copy of the same RPS repeats CNPJ, number and series, so it gets E10.
                var repetido = nfse.Transmitir(NFSeSchemasTests.Nota());

                Assert.Empty(envio.Mensagens);
                // Londrina returns the note number as the protocol, and SisNfe returns an empty
                // protocol.
                Assert.Equal(protocolo, envio.Protocolo);
                var nota = XElement.Parse(envio.Xml);
                // The note returned by the service carries number 1 and the tomador document sent
                // with the RPS.
                Assert.Equal(new[] { "1", "12345678909" }, new[] { "numero_nfse", "tomador_cnpj" }.Select(c => (string)nota.Element(c)));
                Assert.Contains("100", (string)nota.Element("valor"));
                Assert.Contains("RPS já informado", Assert.Contains("E10", repetido.Mensagens));
                // Cancelling note 1 the first time gives no messages; the second time gives E79.
                Assert.Empty(nfse.Cancelar(cancelamento).Mensagens);
                Assert.Contains("Nota já cancelada", Assert.Contains("E79", nfse.Cancelar(cancelamento).Mensagens));
            }
        }

        /// <summary>
        /// O lote leva os dados do tomador como informados: Fiorilli e Itaituba, a razão social inteira; Imperatriz, a rua
        /// no logradouro, e o cabeçalho do envio (não o do cancelamento) com o ambiente de produção.
        /// </summary>
        [Theory]
        [InlineData(MunicipioNFSe.SistemaFiorilli, "http://fiorilli.teste/", "recepcionarLoteRps", ">Cliente Teste<")]
        [InlineData(MunicipioNFSe.Itaituba, "http://itaituba.teste/", "recepcionarLoteRps", ">Cliente Teste<")]
        [InlineData(MunicipioNFSe.Imperatriz, "http://stm.imperatriz.d2ti.com.br/", "executar", "<logradouro>Rua A</logradouro>", "<cabecalhoNfseLote", "<ambiente>1</ambiente>")]
        public void O_lote_leva_o_tomador_como_informado_e_o_cabecalho_do_envio(MunicipioNFSe municipio, string endereco, string operacao, params string[] esperados)
        {
            // The queue answers an empty string and the content is not examined. Production is
            // chosen so the Imperatriz header can be checked.
            using (var servico = new Servico(endereco, "NFSEWS", 1, new Dictionary<string, Queue<string>> { [operacao] = new Queue<string>(new[] { "" }) }))
            {
                new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Producao, new NFSEConfiguracao { EnderecoWsdl = endereco }).Transmitir(NFSeSchemasTests.Nota());

                // Decoding the entities lets the search find values inside a document that
                // travelled as escaped text.
                var pedido = WebUtility.HtmlDecode(servico.Pedidos.Single().Value);
                Assert.All(esperados, esperado => Assert.Contains(esperado, pedido));
            }
        }

        /// <summary>O Thema cancela pela operação cancelarNfse, e o lote com "&amp;" na discriminação chega em XML bem formado.</summary>
        [Fact]
        public void O_Thema_cancela_em_cancelarNfse_e_manda_o_e_comercial_escapado()
        {
            // Both the send and the cancellation get an empty answer.
            var respostas = new Dictionary<string, Queue<string>> { ["recepcionarLoteRpsLimitado"] = new Queue<string>(new[] { "" }), ["cancelarNfse"] = new Queue<string>(new[] { "" }) };

            using (var servico = new Servico("http://thema.teste/", "NFSEWS", 1, respostas))
            {
                var nfse = new NFSE(MunicipioNFSe.SistemaThema, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = "http://thema.teste/" });
                var dados = NFSeSchemasTests.Nota();
                // An ampersand in the description must be escaped on the way out.
                dados.Servico.Discriminacao = "Peças & serviços";
                nfse.Transmitir(dados);
                nfse.Cancelar(new NFSECancelar { Prestador = dados.Prestador, Numero = "77" });

                // The first child of each request's Body, in order.
                var corpos = servico.Pedidos.Select(p => XElement.Parse(p.Value).Elements().Last().Elements().Single()).ToList();
                Assert.Equal(new[] { "recepcionarLoteRpsLimitado", "cancelarNfse" }, corpos.Select(c => c.Name.LocalName));
                // The send's document, parsed again from its text, yields the description with the
                // ampersand restored. That proves it was escaped once and correctly.
                Assert.Equal("Peças & serviços", (string)XElement.Parse(corpos[0].Value).Descendants().Single(e => e.Name.LocalName == "Discriminacao"));
            }
        }

        /// <summary>A recusa com duas mensagens de um mesmo código volta com as duas.</summary>
        [Theory]
        [InlineData("NotaSimpliss2_03", RecusaRepetida)]
        [InlineData("NotaNfseSinsoft", RecusaRepetida)]
        [InlineData("NotaProninV3", "<RecepcionarLoteRpsResult>" + RecusaRepetida + "</RecepcionarLoteRpsResult>")]
        [InlineData("NotaThema", RecusaRepetida)]
        [InlineData("NotaFiorilli", RecusaRepetida)]
        [InlineData("NotaFiorilliItaituba", RecusaRepetida)]
        [InlineData("NotaPronin", RecusaRepetida)]
        [InlineData("NotaProninV2", RecusaRepetida)]
        [InlineData("NotaJossense", RecusaRepetida)]
        [InlineData("NfseImperatriz", "<retorno><codigoStatus>101</codigoStatus><erro><codigo>E10</codigo><descricao>RPS já informado</descricao></erro>" +
            "<erro><codigo>E10</codigo><descricao>Lote já informado</descricao></erro></retorno>")]
        public void A_recusa_com_duas_mensagens_de_um_codigo_volta_com_as_duas(string provedor, string resposta)
        {
            // Both messages share the code E10, so they must be joined under one key, not dropped
            // or rejected as a duplicate.
            var mensagem = Assert.Contains("E10", (Dictionary<string, string>)Chamar(Provedor(provedor), "GetMensagensRetorno", resposta));

            Assert.Contains("RPS já informado", mensagem);
            Assert.Contains("Lote já informado", mensagem);
        }

        /// <summary>
        /// A rejection with two messages under the same code E10.
        /// </summary>
        private const string RecusaRepetida = "<EnviarLoteRpsResposta><ListaMensagemRetorno><MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem><Correcao>Consulte o lote</Correcao></MensagemRetorno>" +
            "<MensagemRetorno><Codigo>E10</Codigo><Mensagem>Lote já informado</Mensagem><Correcao>Consulte o lote</Correcao></MensagemRetorno></ListaMensagemRetorno></EnviarLoteRpsResposta>";

        /// <summary>A situação do lote da Carioca que volta só com mensagens encerra a espera, e o envio segue à consulta do lote.</summary>
        [Fact]
        public void A_situacao_do_lote_so_com_mensagens_encerra_a_espera_da_Carioca()
        {
            // The Carioca namespace, used for every answer in this test.
            const string ns = "http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd";
            var lote = "<ConsultarLoteRpsResposta xmlns=\"" + ns + "\"><ListaNfse /></ConsultarLoteRpsResposta>";
            // The status answer carries only messages, with no status.
            var respostas = new Dictionary<string, Queue<string>> { ["ConsultarLoteRps"] = new Queue<string>(new[] { lote }),
                ["ConsultarSituacaoLoteRps"] = new Queue<string>(new[] { "<ConsultarSituacaoLoteRpsResposta xmlns=\"" + ns + "\">" + Recusa + "</ConsultarSituacaoLoteRpsResposta>" }) };

            // That answer ends the wait, and the batch query's answer is returned unchanged.
            using (new Servico("https://homologacao.notacarioca.rio.gov.br/", "Nfse", 1, respostas))
                Assert.Equal(lote, Chamar(Provedor("NotaNotaCarioca"), "GetReturnTrasmitir", "<EnviarLoteRpsResposta xmlns=\"" + ns + "\"><Protocolo>PROT-77</Protocolo></EnviarLoteRpsResposta>"));
        }

        /// <summary>O pedido do ArrecadaMais que não se monta (tomador sem endereço) não vai ao serviço: o envio termina em exceção.</summary>
        [Fact]
        public void O_pedido_do_ArrecadaMais_que_nao_se_monta_nao_vai_ao_servico()
        {
            using (var servico = new Servico("https://www.arrecadamaiss.com.br/", null, 0, new Dictionary<string, Queue<string>> { ["EnvNfe"] = new Queue<string>(new[] { "<okk>OK</okk>" }) }))
            {
                var dados = NFSeSchemasTests.Nota();
                // A tomador without an address makes building the request fail.
                dados.Tomador.Endereco = null;

                Assert.ThrowsAny<Exception>(() => new NFSE(MunicipioNFSe.SistemaArrecadaMais, CertificadoTeste.Certificado, Ambiente.Homologacao,
                    new NFSEConfiguracao { EnderecoWsdl = "https://www.arrecadamaiss.com.br/" }).Transmitir(dados));
                // The failure happens before sending, so nothing was recorded.
                Assert.Empty(servico.Pedidos);
            }
        }

        /// <summary>O cancelamento do Smarapd, sem envio antes, leva no cabeçalho o município do prestador.</summary>
        [Fact]
        public void O_cancelamento_do_Smarapd_leva_o_municipio_do_prestador()
        {
            using (var servico = new Servico("http://smarapd.teste/", null, 0, new Dictionary<string, Queue<string>> { ["CancelarNfse"] = new Queue<string>(new[] { "" }) }))
            {
                // Cancels through a fresh provider, with no send beforehand.
                new NFSE(MunicipioNFSe.SistemaSmarapd, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = "http://smarapd.teste" })
                    .Cancelar(new NFSECancelar { Prestador = NFSeSchemasTests.Nota().Prestador, Numero = "77", Usuario = "usuario", Senha = "senha" });

                // The municipality code must come from the prestador in the cancellation data.
                Assert.Contains("<codigoMunicipio>4304507</codigoMunicipio>", WebUtility.HtmlDecode(servico.Pedidos.Single().Value));
            }
        }

        /// <summary>Duas mensagens da recusa com o mesmo código voltam as duas ao chamador, sob esse código.</summary>
        [Theory]
        [InlineData("NotaDbSeller", "ConsultarLoteRpsResposta", "urn:DBSeller", "ListaMensagemRetorno")]
        [InlineData("NotaDigifred", "ConsultarLoteRpsResposta", "", "ListaMensagemRetornoLote")]
        [InlineData("NotaFeiraDeSantana", "EnviarLoteRpsResposta", "", "ListaMensagemRetorno")]
        [InlineData("NotaFeiraDeSantana", "ConsultarLoteRpsResposta", "", "ListaMensagemRetorno")]
        [InlineData("NotaGinfes", "EnviarLoteRpsResposta", "", "ListaMensagemRetorno")]
        [InlineData("NotaBhIss", "ConsultarLoteRpsResposta", "", "ListaMensagemRetorno")]
        [InlineData("NotaCoplan", "EnviarLoteRpsSincronoResposta", "", "ListaMensagemRetorno")]
        [InlineData("NotaDueto", "EnviarLoteRpsResposta", "", "ListaMensagemRetorno")]
        [InlineData("NotaFlyNota", "EnviarLoteRpsResposta", "", "ListaMensagemRetorno")]
        [InlineData("NotaGaspar", "EnviarLoteRpsResposta", "", "ListaMensagemRetorno")]
        public void As_mensagens_com_o_mesmo_codigo_voltam_todas(string provedor, string raiz, string ns, string lista)
        {
            // Each message also identifies its RPS, code E10 for both.
            Func<string, string> mensagem = texto => "<MensagemRetorno><IdentificacaoRps><Numero>77</Numero></IdentificacaoRps><Codigo>E10</Codigo><Mensagem>" + texto +
                "</Mensagem><Correcao>Informe outro número</Correcao></MensagemRetorno>";
            var resposta = "<" + raiz + " xmlns=\"" + ns + "\"><" + lista + ">" + mensagem("RPS 77 já informado") + mensagem("RPS 78 já informado") + "</" + lista + "></" + raiz + ">";

            // GetNFSERetorno builds the full result, and the messages are read from it.
            var texto = Assert.Contains("E10", ((NFSERetorno)Chamar(Provedor(provedor), "GetNFSERetorno", resposta)).Mensagens);

            Assert.Contains("RPS 77 já informado", texto);
            Assert.Contains("RPS 78 já informado", texto);
        }

        /// <summary>
        /// A consulta do lote recusado pelo protocolo volta com as mensagens do serviço (o BhIss lê o protocolo
        /// só da resposta do envio; o DbSeller lê as mensagens também com o protocolo dado).
        /// </summary>
        [Theory]
        [InlineData("NotaDbSeller", "urn:DBSeller")]
        [InlineData("NotaBhIss", "")]
        public void A_consulta_do_lote_recusado_volta_com_as_mensagens(string provedor, string ns)
        {
            var resposta = "<ConsultarLoteRpsResposta xmlns=\"" + ns + "\"><ListaMensagemRetorno><MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem>" +
                "<Correcao>Informe outro número</Correcao></MensagemRetorno></ListaMensagemRetorno></ConsultarLoteRpsResposta>";
            // Sets the protocol on the provider's NFSETransmitir by reflection before parsing.
            var nota = Provedor(provedor);
            ((NFSETransmitir)typeof(NotaEletronicaServico).GetProperty("NFSETransmitir", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(nota)).Protocolo = "PROT-77";

            var retorno = (NFSERetorno)Chamar(nota, "GetNFSERetorno", resposta);

            Assert.StartsWith("RPS já informado", Assert.Contains("E10", retorno.Mensagens));
            // The protocol set beforehand comes back on the result.
            Assert.Equal("PROT-77", retorno.Protocolo);
        }

        /// <summary>
        /// A recusa com várias mensagens volta com todas: as de códigos diferentes (Porto Velho), as do mesmo
        /// código juntas sob ele (Recife, Juazeiro do Norte), e a recusa do envio do lote de São Leopoldo.
        /// </summary>
        [Theory]
        [InlineData("NotaPortoVelho", "GetMensagensRetorno", "ConsultarLoteRpsResposta", false)]
        [InlineData("NotaRecife", "GetMensagensRetorno", "ConsultarLoteRpsResposta", true)]
        [InlineData("NotaJuazeiroNorte", "GetMensagensRetorno", "ConsultarLoteRpsResposta", true)]
        [InlineData("NotaSaoLeopoldo", "GetReturnTrasmitir", "EnviarLoteRpsResposta", false)]
        public void A_recusa_com_varias_mensagens_volta_com_todas(string provedor, string metodo, string raiz, bool mesmoCodigo)
        {
            // Turning E79 into E10 leaves two messages with the same code.
            var lista = mesmoCodigo ? Recusa.Replace("E79", "E10") : Recusa;

            var mensagens = (Dictionary<string, string>)Chamar(Provedor(provedor), metodo, "<" + raiz + ">" + lista + "</" + raiz + ">");

            // With equal codes there is one key; with distinct codes there are two, in the
            // answer's order.
            Assert.Equal(mesmoCodigo ? new[] { "E10" } : new[] { "E79", "E10" }, mensagens.Keys);
            // Both texts survive in the values either way.
            Assert.Contains("Nota já cancelada", string.Concat(mensagens.Values));
            Assert.Contains("RPS já informado", string.Concat(mensagens.Values));
        }

        /// <summary>O IPM dá como mensagem a resposta que não lê (o código sem hífen): a recusa não passa por nota aceita.</summary>
        [Theory]
        [InlineData("NotaIPM")]
        [InlineData("NotaIPMWs")]
        public void A_resposta_do_IPM_que_nao_se_le_volta_nas_mensagens(string provedor)
        {
            // Without a hyphen after the code, the answer does not match the expected form.
            var resposta = "<retorno><mensagem><codigo>00002 Acesso negado</codigo></mensagem></retorno>";

            // The whole unread answer becomes a message value, so it is not taken as an accepted
            // note.
            Assert.Contains(resposta, ((NFSERetorno)Chamar(Provedor(provedor), "GetNFSERetorno", resposta)).Mensagens.Values);
        }

        /// <summary>A consulta do lote processado com erro volta com as mensagens (Salvador, e Abase, cuja situação 3 não traz a nota).</summary>
        [Theory]
        [InlineData(MunicipioNFSe.SalvadorBA, "https://notahml.salvador.ba.gov.br/", "ConsultarLoteRPS")]
        [InlineData(MunicipioNFSe.SistemaAbase, "http://testenfse.abase.com.br/", "ConsultaLoteRps")]
        public void A_consulta_do_lote_processado_com_erro_volta_com_as_mensagens(MunicipioNFSe municipio, string endereco, string operacao)
        {
            // A batch processed with errors (status 3) carries the two messages and no note.
            var respostas = new Dictionary<string, Queue<string>> { [operacao] = new Queue<string>(new[] { "<ConsultarLoteRpsResposta><Situacao>3</Situacao>" + Recusa + "</ConsultarLoteRpsResposta>" }) };

            using (new Servico(endereco, null, 0, respostas))
            {
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = endereco });

                var retorno = nfse.Consultar(new NFSEConsultar { Prestador = NFSeSchemasTests.Nota().Prestador, Protocolo = "PROT-5301" });

                // The query returns the codes in the answer's order.
                Assert.Equal(new[] { "E79", "E10" }, retorno.Mensagens.Keys);
            }
        }

        /// <summary>
        /// O pedido vai bem formado, também com "&amp;" na discriminação: o cabeçalho de Erechim fecha, e o
        /// RPS de Canoas, que vai em texto (Nfsedadosmsg), se lê de novo como XML.
        /// </summary>
        [Theory]
        [InlineData("NotaErechim")]
        [InlineData("NotaNfseCanoas")]
        public void O_pedido_vai_bem_formado(string provedor)
        {
            var nota = NFSeSchemasTests.Provedor(provedor);
            var dados = NFSeSchemasTests.Nota();
            // An ampersand that must be escaped in every document that carries it.
            dados.Servico.Discriminacao = "Pecas & servicos";
            typeof(NotaEletronicaServico).GetProperty("NFSETransmitir", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(nota, dados);

            // Each send parameter comes as a string, which the test parses as XML.
            var parametros = (object[])typeof(NotaEletronicaServico).GetMethod("GetWebMethodParamsTransmitir", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(nota, null);

            var documentos = parametros.Select(p => XElement.Parse((string)p)).ToList();
            // Documents nested as text inside leaf values are parsed too. That checks Canoas'
            // Nfsedadosmsg and Erechim's header, closed.
            documentos.AddRange(documentos.SelectMany(d => d.Descendants()).Where(e => !e.HasElements && e.Value.StartsWith("<")).Select(e => XElement.Parse(e.Value)).ToList());
            // Some leaf must hold the description with the ampersand restored.
            Assert.Contains(documentos.SelectMany(d => d.Descendants()), e => e.Value == "Pecas & servicos");
        }

        /// <summary>Santana manda no tomador o CPF do tomador, e cancela a nota numa instância nova, sem envio antes.</summary>
        [Fact]
        public void Santana_manda_o_tomador_e_cancela_sem_envio_antes()
        {
            var nota = NFSeSchemasTests.Provedor("NotaSantana");
            // Cancellation parameters are built first, before the provider has an RPS.
            var cancelamento = (object[])Chamar(nota, "GetWebMethodParamsCancelar", new NFSECancelar { Prestador = NFSeSchemasTests.Nota().Prestador, Numero = "77" });
            typeof(NotaEletronicaServico).GetProperty("NFSETransmitir", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(nota, NFSeSchemasTests.Nota());
            // The batch document is parameter 1, sent as text.
            var lote = XElement.Parse((string)((object[])typeof(NotaEletronicaServico).GetMethod("GetWebMethodParamsTransmitir", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(nota, null))[1]);

            // The tomador's 11-digit number is the single CpfCnpj leaf under IdentificacaoTomador.
            Assert.Equal("12345678909", lote.Descendants().Single(e => e.Name.LocalName == "IdentificacaoTomador").Descendants().Single(e => !e.HasElements && e.Parent.Name.LocalName == "CpfCnpj").Value);
            // The cancellation's parameter 1 carries the prestador's CNPJ.
            Assert.Contains("11222333000181", (string)cancelamento[1]);
        }

        /// <summary>O IssOnline sem condição de pagamento manda a data de emissão como vencimento.</summary>
        [Fact]
        public void O_IssOnline_sem_condicao_de_pagamento_vence_na_emissao()
        {
            using (var servico = new Servico("http://issonline.teste/", "Nfse", 4, new Dictionary<string, Queue<string>> { ["Execute"] = new Queue<string>(new[] { "" }) }))
            {
                new NFSE(MunicipioNFSe.SistemaIssOnline, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = "http://issonline.teste/" }).Transmitir(NFSeSchemasTests.Nota());

                var nfse = XElement.Parse((string)XElement.Parse(servico.Pedidos.Single().Value).Descendants().Single(e => e.Name.LocalName == "p3"));
                // Without a payment condition, DATAVENCIMENTO is the emission day, written as
                // day/month/year.
                Assert.Equal(new DateTime(2024, 3, 15).ToString("dd/MM/yyyy"), (string)nfse.Element("NOTAS").Element("NOTA").Element("DATAVENCIMENTO"));
            }
        }

        /// <summary>A resposta de erro do DbSeller (e de São Borja) volta com o seu código também quando traz a lista de mensagens.</summary>
        [Theory]
        [InlineData("NotaDbSeller")]
        [InlineData("NotaSaoBorja")]
        public void O_erro_com_a_lista_de_mensagens_volta_com_o_seu_codigo(string provedor)
        {
            // A service error response that carries both its own code and a message list.
            var resposta = "<ErroWebServiceResposta xmlns=\"urn:DBSeller\"><CodigoErro>E500</CodigoErro><MensagemErro>Falha no servico</MensagemErro>" +
                "<ListaMensagemRetorno><MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem></MensagemRetorno></ListaMensagemRetorno></ErroWebServiceResposta>";

            // The error's code E500 maps to its MensagemErro text.
            Assert.Equal("Falha no servico", Assert.Contains("E500", (Dictionary<string, string>)Chamar(Provedor(provedor), "GetMensagensRetorno", resposta)));
        }

        /// <summary>A consulta pelo RPS do Deiss, num provedor novo como o NFSE a faz, vai com o RPS e o prestador da consulta.</summary>
        [Fact]
        public void A_consulta_do_Deiss_vai_com_o_RPS_da_consulta()
        {
            var dados = new NFSEConsultar { Prestador = NFSeSchemasTests.Nota().Prestador };
            // identificacaoRps already exists on NFSEConsultar and is filled in place.
            dados.identificacaoRps.Numero = "88";
            dados.identificacaoRps.Serie = "B";

            // Parameter 1 of the query carries the document text.
            var consulta = (string)((object[])Chamar(NFSeSchemasTests.Provedor("NotaDeiss"), "GetWebMethodParamsConsultar", dados))[1];

            Assert.Contains("<Numero>88</Numero>", consulta);
            Assert.Contains("11222333000181", consulta);
        }

        /// <summary>A recusa da consulta pelo RPS do Deiss, cuja raiz vem sem atributos, volta com as mensagens.</summary>
        [Fact]
        public void A_recusa_da_consulta_do_Deiss_sem_atributos_volta_com_as_mensagens()
        {
            var resposta = "<ConsultarNfseRpsResposta><ListaMensagemRetorno><MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem></MensagemRetorno></ListaMensagemRetorno></ConsultarNfseRpsResposta>";

            Assert.StartsWith("RPS já informado", Assert.Contains("E10", (Dictionary<string, string>)Chamar(Provedor("NotaDeiss"), "GetMensagensRetorno", resposta)));
        }

        /// <summary>A consulta do SisNfe, num provedor novo como o NFSE a faz, vai com o prestador, a senha e o RPS da consulta.</summary>
        [Fact]
        public void A_consulta_do_SisNfe_vai_com_os_dados_da_consulta()
        {
            var dados = new NFSEConsultar { Prestador = NFSeSchemasTests.Nota().Prestador, Senha = "senha" };
            dados.identificacaoRps.Numero = "88";

            // GetDadosConsultaNota builds the SisNfe prestador data from the query.
            var consulta = (Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcDadosPrestador)Chamar(NFSeSchemasTests.Provedor("NotaSisNfe"), "GetDadosConsultaNota", dados);

            // The municipal registration "12345" becomes the integer ccm 12345. The CNPJ, the
            // password and the RPS number 88 are copied as given.
            Assert.Equal(new object[] { 12345, "11222333000181", "senha", "88" }, new object[] { consulta.ccm, consulta.cnpj, consulta.senha, consulta.idSisLegado });
        }

        /// <summary>Nova Itaberaba (Pronin) espera o lote pela Situacao da consulta (4, processado), não pelo protocolo que ela traz.</summary>
        [Fact]
        public void O_Pronin_espera_o_lote_pela_situacao_da_consulta()
        {
            // The batch query answers status 4 with its own protocol. The send's PROT-5301 must
            // still be returned.
            var respostas = new Dictionary<string, Queue<string>> { ["RecepcionarLoteRps"] = new Queue<string>(new[] { Aceito }),
                ["ConsultarLoteRps"] = new Queue<string>(new[] { "<ConsultarLoteRpsResposta><Situacao>4</Situacao><Protocolo>20240315000000000001</Protocolo></ConsultarLoteRpsResposta>" }) };

            using (var servico = new Servico("http://nfse2.patobranco.pr.gov.br/", null, 0, respostas))
            {
                var retorno = new NFSE(MunicipioNFSe.NovaItaberaba, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao()).Transmitir(NFSeSchemasTests.Nota());

                Assert.Equal("PROT-5301", retorno.Protocolo);
                // Exactly two batch queries are made.
                Assert.Equal(2, servico.Pedidos.Count(p => p.Key == "ConsultarLoteRps"));
            }
        }

        /// <summary>
        /// A espera do lote do Pronin 2 e 3, a que o serviço responde sempre sem o resultado da consulta (uma recusa),
        /// para depois de cinco consultas, como a do Pronin.
        /// </summary>
        [Theory]
        [InlineData(MunicipioNFSe.SistemaPronin)]
        [InlineData(MunicipioNFSe.SistemaProninV202)]
        public void A_espera_do_lote_do_Pronin_para_depois_de_cinco_consultas(MunicipioNFSe municipio)
        {
            // The batch query always answers only a message list, with no status or note.
            var respostas = new Dictionary<string, Queue<string>> { ["RecepcionarLoteRps"] = new Queue<string>(new[] { Aceito }),
                ["ConsultarLoteRps"] = new Queue<string>(new[] { "<ListaMensagemRetorno><MensagemRetorno><Codigo>E4</Codigo><Mensagem>Lote nao encontrado</Mensagem></MensagemRetorno></ListaMensagemRetorno>" }) };

            using (var servico = new Servico("http://pronin.teste/", null, 0, respostas))
            {
                var nfse = new NFSE(municipio, CertificadoTeste.Certificado, Ambiente.Homologacao, new NFSEConfiguracao { EnderecoWsdl = "http://pronin.teste/" });
                // Runs on a worker task so that a wait that never ends fails the test after 60
                // seconds instead of blocking the run.
                var envio = System.Threading.Tasks.Task.Run(() => nfse.Transmitir(NFSeSchemasTests.Nota()));

                Assert.True(envio.Wait(TimeSpan.FromSeconds(60)));
                // The wait must stop after exactly five batch queries.
                Assert.Equal(5, servico.Pedidos.Count(p => p.Key == "ConsultarLoteRps"));
            }
        }
    }
}
