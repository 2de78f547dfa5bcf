/*
 * Builds, signs and sends NFS-e lot messages to a municipal SOAP 1.2 web service, and turns its
 * XML replies into NFSERetorno objects. The protected overrides are the points where
 * NotaEletronicaServico gets this service's action names, WSDL, request parameters and reply
 * parsing. Most builders read the shared NFSETransmitir state: transmission builds a signed
 * single-RPS lot from it, then uses the returned protocol to poll the lot status and, failing
 * that, consults the lot. Consulting first loads prestador and protocol into NFSETransmitir, while
 * cancelling builds its request only from its own argument. The Xml property keeps the last sent
 * or unparsed XML for the final NFSERetorno.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Protocols;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.BoaNota.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

#endregion

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.BoaNota
{
    internal sealed class NotaBoaNota : NotaEletronicaServico
    {
        public NotaBoaNota(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) { }

        /// <summary>
        /// Replaces NFSETransmitir with one holding only the prestador CPF/CNPJ, IM and protocol,
        /// which is all the consult builders read from it.
        /// </summary>
        private void SetInitializeNfseTransmitir(NFSEConsultar dados)
        {
            NFSETransmitir = new NFSETransmitir
            {
                Prestador = new Prestador
                {
                    CPFCNPJ = dados.Prestador.CPFCNPJ,
                    IM = dados.Prestador.IM
                },
                Protocolo = dados.Protocolo
            };
        }

        /// <summary>
        /// Polls the lot status up to five times, each call going through
        /// ThreadUtils.WaitAndExecute. A missing Situacao node parses as 3, which ends the loop.
        /// Example: replies of 1, 2, then 3 give three calls and stop. It returns the serialized
        /// reply only when the status is 3 and the reply holds a ListaMensagemRetorno element;
        /// otherwise it returns null and the caller falls back to ConsultarLoteRps.
        /// </summary>
        private object AguardarProcessamentoLote()
        {
            int contador = 0;
            string webMethodReturn;
            int situacao;
            do
            {
                contador++;

                webMethodReturn = ThreadUtils.WaitAndExecute(() => GetWebService().ExecuteMethod<string>("http://www.e-governeapps2.com.br/ConsultarSituacaoLoteRps",
                    GetXmlConsultarSituacaoLoteRpsEnvio(NFSETransmitir.Protocolo)), contador == 0 ? 0 : 5000);

                XDocument xDocument = webMethodReturn.ToXDocument();
                situacao = int.Parse(xDocument.GetNodeValueNullable("Situacao".ToXPathElement()) ?? "3");
            } while (situacao < 3 && contador < 5);


            string xmlWebMethodReturn = webMethodReturn.Serializar();

            return situacao == 3 && xmlWebMethodReturn.Contains("<ListaMensagemRetorno>") ? xmlWebMethodReturn : null;
        }

        /// <summary>
        /// Builds the full RecepcionarLoteRps body and also stores it in Xml, so a later
        /// NFSERetorno can carry the sent XML when the reply has no messages.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var recepcionarLoteRps = new EnviarLoteRpsEnvio
            {
                LoteRps = GetLoteRps(),
            };

            // Runs before any signing, so the signed content matches the XML that is finally
            // serialized.
            this.SetSpecifiedProperty(recepcionarLoteRps);

            // The RPS is signed first, over its InfRps id. The lot signature below references
            // LoteRps, which contains this RPS signature, so adding the RPS signature afterwards
            // would change the digested content.
            recepcionarLoteRps.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(recepcionarLoteRps.LoteRps.ListaRps[0],
                recepcionarLoteRps.LoteRps.ListaRps[0].InfRps.id, Certificado);

            recepcionarLoteRps.Signature = XmlUtils.GetSignature<SignatureType>(recepcionarLoteRps, recepcionarLoteRps.LoteRps.id, Certificado);

            // Strips the XML declaration so the document can be nested inside the operation
            // element added next.
            string value = GetXml(recepcionarLoteRps, GetSchemas()).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            value = "<e:RecepcionarLoteRps xmlns=\"http://www.e-governeapps2.com.br/\" xmlns:e=\"http://www.e-governeapps2.com.br/\">" + value + "</e:RecepcionarLoteRps>";

            Xml = value;

            return value;
        }

        /// <summary>
        /// Both resources are passed to GetXml for the send, status and cancel requests.
        /// </summary>
        private string[] GetSchemas()
        {
            return new[] { Properties.Resources.BoaNota_nfse, Properties.Resources.BoaNota_xmldsig_core_schema20020212 };
        }

        /// <summary>
        /// Reads prestador data from NFSETransmitir, so that field must already be set, either by a
        /// transmission or by SetInitializeNfseTransmitir.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(string protocolo)
        {
            var dados = new ConsultarSituacaoLoteRpsEnvio
            {
                Protocolo = protocolo,
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                }
            };

            string xml = GetXml(dados, GetSchemas()).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            xml = "<e:ConsultarSituacaoLoteRps xmlns=\"http://www.e-governeapps2.com.br/\" xmlns:e=\"http://www.e-governeapps2.com.br/\">" + xml + "</e:ConsultarSituacaoLoteRps>";

            return xml;
        }

        /// <summary>
        /// Uses only its argument. The cancellation code is the numeric value of the
        /// TipoCancelamento enum, and the fixed id "cancel" identifies the request's
        /// InfPedidoCancelamento.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelarNfse = new CancelarNfseEnvio
            {
                Pedido = new tcPedidoCancelamento
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento
                    {
                        id = "cancel",
                        CodigoCancelamento = ((int)dados.TipoCancelamento).ToString(),
                        IdentificacaoNfse = new tcIdentificacaoNfse
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio
                        }
                    }
                }
            };

            string value = GetXml(cancelarNfse, GetSchemas()).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            value = "<e:CancelarNfse xmlns=\"http://www.e-governeapps2.com.br/\" xmlns:e=\"http://www.e-governeapps2.com.br/\">" + value + "</e:CancelarNfse>";


            return value;
        }

        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            var consultarLoteRpsEnvio = new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            };

            // Unlike the other requests, this one is built with an empty schema list.
            string value = GetXml(consultarLoteRpsEnvio, new string[0]).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            value = "<e:ConsultarLoteRps xmlns=\"http://www.e-governeapps2.com.br/\" xmlns:e=\"http://www.e-governeapps2.com.br/\">" + value + "</e:ConsultarLoteRps>";

            return value;
        }

        /// <summary>
        /// The list always holds exactly one RPS, which matches QuantidadeRps = 1 in GetLoteRps.
        /// </summary>
        private tcRps[] GetListaRps()
        {
            var reps = new tcRps[1];

            reps[0] = new tcRps
            {
                InfRps = new tcInfRps
                {
                    id = "rps" + NFSETransmitir.Numero + NFSETransmitir.Serie,
                    IdentificacaoRps = new tcIdentificacaoRps
                    {
                        Numero = NFSETransmitir.Numero,
                        Serie = NFSETransmitir.Serie,
                        Tipo = 1
                    },
                    DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month,
                        NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour,
                        NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
                    NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                    OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                    IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                    RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                    Status = (sbyte)NFSETransmitir.Status,
                    Servico = GetServico(),
                    Prestador = GetPrestador(),
                    Tomador = GetTomador()
                }
            };

            return reps;
        }

        private tcLoteRps GetLoteRps()
        {
            // The lot number reuses the RPS number, and the fixed id "lote" is what the lot
            // signature references.
            return new tcLoteRps
            {
                id = "lote",
                QuantidadeRps = 1,
                NumeroLote = NFSETransmitir.Numero,
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                ListaRps = GetListaRps()
            };
        }

        private tcDadosTomador GetTomador()
        {
            var dados = new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF
                },
                Contato = new tcContato
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email,
                }
            };


            // The CPF/CNPJ identification is added only when IndicadorEstrangeiro is null or
            // empty; otherwise the tomador goes out without one.
            if (string.IsNullOrEmpty(NFSETransmitir.Tomador.IndicadorEstrangeiro))
            {
                dados.IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    }
                };
            }

            return dados;
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            var dados = new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
            return dados;
        }


        private tcDadosServico GetServico()
        {
            var dados = new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico.GetNumber(),
                Valores = new tcValores
                {
                    BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                    ValorIss = NFSETransmitir.Servico.ValorIss,
                    IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                    ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                    ValorServicos = NFSETransmitir.Servico.ValorServico,
                    ValorIr = NFSETransmitir.Servico.ValorIr,
                    ValorInss = NFSETransmitir.Servico.ValorInss,
                    ValorCsll = NFSETransmitir.Servico.ValorCsll,
                    ValorCofins = NFSETransmitir.Servico.ValorCofins,
                    ValorPis = NFSETransmitir.Servico.ValorPis,
                    Aliquota = NFSETransmitir.Servico.Aliquota,
                    ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
                }
            };

            return dados;
        }

        /// <summary>
        /// Maps each MensagemRetorno's Codigo to its Mensagem, with any Correcao appended on a new
        /// line after "Correção: ". Two messages with the same code make Dictionary.Add throw,
        /// which GetNFSERetorno catches.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagensRetorno = new Dictionary<string, string>();

            IEnumerable<XElement> retorno =
                webMethodReturn.ToXDocument().Root.XPathSelectElements("MensagemRetorno".ToXPathElement(true));

            foreach (XElement mensagem in retorno)
            {
                mensagensRetorno.Add(
                    mensagem.GetNodeValue("Codigo".ToXPathElement(), null, false),
                    mensagem.GetNodeValue("Mensagem".ToXPathElement(), null) +
                    mensagem.GetNodeValue("Correcao".ToXPathElement(),
                        value => "\r\nCorreção: " + value)
                    );
            }

            // With no messages, Xml is overwritten with the raw reply, so the caller sees what the
            // service returned instead of the sent request.
            if (!mensagensRetorno.Any())
                Xml = webMethodReturn.ToString();


            return mensagensRetorno;
        }

        /// <summary>
        /// A new client is created on every call, so polling and the follow-up consult each build
        /// their own.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new Soap12WebService(GetWsdl(), Certificado);
        }

        protected override void InitializeParameters()
        {
            // The three action names are the SOAP actions of the base transmit, consult and cancel
            // operations. Status polling uses its own action string inside
            // AguardarProcessamentoLote.
            ServiceName = "WSNFSeV1001";
            TrasmitirWebServiceMethodName = "http://www.e-governeapps2.com.br/RecepcionarLoteRps";
            ConsultarWebServiceMethodName = "http://www.e-governeapps2.com.br/ConsultarLoteRps";
            CancelarWebServiceMethodName = "http://www.e-governeapps2.com.br/CancelarNfse";
        }

        protected override string GetWsdl()
        {
            // Any environment other than production gets the test WSDL.
            return Ambiente == Ambiente.Producao
                ? "https://isscuritiba.curitiba.pr.gov.br/Iss.NfseWebService/nfsews.asmx?wsdl"
                : "http://pilotoisscuritiba.curitiba.pr.gov.br/nfse_ws/nfsews.asmx?wsdl";
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            if (webMethodReturn != null)
            {
                // Stores the protocol on NFSETransmitir, where the status and consult builders
                // read it.
                NFSETransmitir.Protocolo = webMethodReturn.ToXDocument().Root.XPathSelectElements("RecepcionarLoteRpsResponse".ToXPathElement(true)).FirstOrDefault()
                                             .GetNodeValue("Protocolo".ToXPathElement(true));               
            }


            // Se o protocolo for diferente de string.Empty ou null, realizar a consulta do lote.
            if (!string.IsNullOrEmpty(NFSETransmitir.Protocolo))
                return AguardarProcessamentoLote() ??
                       GetWebService().ExecuteMethod<object>("http://www.e-governeapps2.com.br/ConsultarLoteRps",
                           GetConsultarLoteRpsEnvio(NFSETransmitir.Protocolo));

            // Without a protocol, the transmit reply is passed on unchanged, so its error messages
            // reach GetNFSERetorno.
            return webMethodReturn;

        }


        /// <summary>
        /// Building the parameter also fills Xml as a side effect of GetXmlEnviarLoteRpsEnvio.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[]
            {
                GetXmlEnviarLoteRpsEnvio()
            };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Must run before the builder, which reads the prestador from NFSETransmitir.
            SetInitializeNfseTransmitir(dados);

            return new object[] { GetConsultarLoteRpsEnvio(NFSETransmitir.Protocolo) };
        }

        /// <summary>
        /// Any failure while parsing the messages, such as an unparsable reply or a repeated code,
        /// yields a result carrying only the raw reply as Xml.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml
                };
            }
            catch
            {
                return new NFSERetorno
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }
    }
}
