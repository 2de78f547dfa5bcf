/*
 * Builds, sends and reads the SOAP messages for the ProninV2 NFS-e layout: it sends one signed RPS
 * in a batch, asks for a batch's status by protocol, and cancels an issued note. The overridden
 * members supply the SOAP action names, the WSDL address, the parameter arrays and the parsing of
 * responses. Each request is serialized with GetXml and then placed as CDATA inside a tem:
 * operation element. After a transmission, GetReturnTrasmitir reads the protocol and polls
 * ConsultarLoteRps, and GetNFSERetorno turns the final text into an NFSERetorno whose messages are
 * keyed by code. NFSETransmitir and the Xml property carry state between these steps, so
 * NFSETransmitir must be filled before transmitting.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.Linq;
using System.Xml.XPath;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.ProninV2.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.ProninV2
{
    /// <summary>
    /// Implements NotaEletronicaServico for the ProninV2 layout, using the certificate both to sign
    /// the XML and to build the SOAP client.
    /// </summary>
    internal sealed class NotaProninV2 : NotaEletronicaServico
    {
        #region Construtores

        public NotaProninV2(X509Certificate2 certificado, DocumentosEletronicos.Resources.Enums.Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        {
        }
		
		#endregion Construtores

        #region Metodos Privados

        /// <summary>
        /// Polls the batch status for the given protocol and returns the raw text of the last
        /// response. That response may still not be a ConsultarLoteRpsResposta after the fifth
        /// attempt, about 25 seconds in all. NFSETransmitir.Prestador must be set, because each
        /// query is built from it.
        /// </summary>
        private object AguardarProcessamentoLote(string protocolo)
        {
            object retorno = null;
            int i = 0;

            NFSEConsultar dados = new NFSEConsultar();
            dados.Protocolo = protocolo;
            dados.Prestador = NFSETransmitir.Prestador;
            dados.Senha = NFSETransmitir.Senha;
            dados.Usuario = NFSETransmitir.Usuario;

            do
            {
                i++;
                // ThreadUtils.WaitAndExecute is given 5000 ms, so each status query runs after a
                // 5-second wait. The loop keeps going until the response text contains
                // ConsultarLoteRpsResposta, at most five times; the last response is returned.
                retorno = ThreadUtils.WaitAndExecute<object>(() => GetWebService().ExecuteMethod<string>(ConsultarWebServiceMethodName, new object[] { GetConsultarLoteRpsEnvio(protocolo) }), 5000);
            }
            while (!retorno.ToString().Contains("ConsultarLoteRpsResposta") && i < 5);

            return retorno;
        }

        /// <summary>
        /// Removes the XML declaration first so the text can be searched and parsed later. Any
        /// occurrence of "Protocolo" counts as an accepted batch and starts polling. Otherwise the
        /// stripped response is returned as it is, so its error messages reach GetNFSERetorno.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            webMethodReturn = webMethodReturn.ToString().Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
            if (webMethodReturn.ToString().Contains("Protocolo"))
            {
                // If the response also holds MensagemRetorno elements, GetProtocolo returns an
                // empty string and polling runs with that empty protocol.
                return AguardarProcessamentoLote(GetProtocolo(webMethodReturn));
            }
            else
            {
                return webMethodReturn;
            }
        }

        /// <summary>
        /// Builds a batch that holds exactly one RPS, made from NFSETransmitir. It signs the batch,
        /// serializes it and wraps it for RecepcionarLoteRps. Xml ends up holding the wrapped
        /// request.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            EnviarLoteRpsEnvio dados = new EnviarLoteRpsEnvio
            {
                LoteRps = new tcLoteRps
                {
                    id = "lote",
                    QuantidadeRps = 1,
                    NumeroLote = NFSETransmitir.Numero,
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM,
                    ListaRps = GetListaRps()
                }
            };

            SetSpecifiedProperty(dados);
            // The RPS is signed over its InfRps Id before the batch is signed, so its Signature is
            // already in place when the batch signature is computed over the "lote" id.
            dados.LoteRps.ListaRps[0].Signature = XmlUtils.GetSignature<SignatureType>(dados.LoteRps.ListaRps[0], dados.LoteRps.ListaRps[0].InfRps.Id, Certificado);
            dados.Signature = XmlUtils.GetSignature<SignatureType>(dados, dados.LoteRps.id, Certificado);

            // Serializes the batch with the layout's nfse and xmldsig schema resources. Xml is
            // then overwritten by the CDATA-wrapped form below.
            Xml = GetXml(dados, new[] { Properties.Resources.proninv2_nfse, Properties.Resources.proninv2_xmldsig_core });
            StringBuilder xml = new StringBuilder();
            xml.Append("<tem:RecepcionarLoteRps>");
            xml.Append("<tem:xmlEnvio><![CDATA[");
            xml.Append(Xml);
            xml.Append("]]></tem:xmlEnvio>");
            xml.Append("</tem:RecepcionarLoteRps>");
            Xml = xml.ToString();

            return Xml;
        }

        /// <summary>
        /// Used by the Consultar operation. A non-empty protocol is copied into NFSETransmitir,
        /// which is created if it is null, so that GetNFSERetorno can report it in Protocolo.
        /// </summary>
        private string GetXmlConsultarSituacaoLoteRpsEnvio(NFSEConsultar dados)
        {
            if (!string.IsNullOrEmpty(dados.Protocolo))
            {
                if (NFSETransmitir == null)
                {
                    NFSETransmitir = new NFSETransmitir();
                }

                NFSETransmitir.Protocolo = dados.Protocolo;
            }            

            string datas = GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = dados.Prestador.CPFCNPJ ,
                    InscricaoMunicipal = dados.Prestador.IM
                },
                Protocolo = dados.Protocolo
            });

            StringBuilder sb = new StringBuilder();
            sb.Append("<tem:ConsultarLoteRps>");
            sb.Append("<tem:xmlEnvio><![CDATA[");
            // The default namespace declaration is removed by exact text match before the
            // serialized request is embedded as CDATA.
            sb.Append(datas.Replace("xmlns=\"http://www.abrasf.org.br/nfse.xsd\"", ""));
            sb.Append("]]></tem:xmlEnvio>");
            sb.Append("</tem:ConsultarLoteRps>");
            datas = sb.ToString();

            return datas;
        }

        /// <summary>
        /// Builds a signed cancellation request for note dados.Numero. The element id is "cancel"
        /// followed by the number, so note 123 gives "cancel123", and the signature references that
        /// id. The cancellation code is a fixed value.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            CancelarNfseEnvio cancelar = new CancelarNfseEnvio
                {
                    Pedido = new tcPedidoCancelamento
                    { 
                        InfPedidoCancelamento = new tcInfPedidoCancelamento
                        {
                            id = "cancel" + dados.Numero,
                            CodigoCancelamento = "CE37",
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

            cancelar.Pedido.Signature = XmlUtils.GetSignature<SignatureType>(cancelar.Pedido, cancelar.Pedido.InfPedidoCancelamento.id, Certificado);
            String xml = GetXml(cancelar);

            StringBuilder sb = new StringBuilder();
            sb.Append("<tem:CancelarNfse>");
            sb.Append("<tem:xmlEnvio><![CDATA[");
            sb.Append(xml.Replace("xmlns=\"http://www.abrasf.org.br/nfse.xsd\"", ""));
            sb.Append("]]></tem:xmlEnvio>");
            sb.Append("</tem:CancelarNfse>");
            xml = sb.ToString();

            return xml;
        }

        /// <summary>
        /// Reads the protocol only when the response has no MensagemRetorno elements, and stores it
        /// in NFSETransmitir.Protocolo. Otherwise it returns an empty string. Any failure, such as
        /// unparsable text or a null NFSETransmitir, is rethrown as an Exception whose message is
        /// the raw response.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                var elemento = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(XDocumentUtils.ToXPathElement("MensagemRetorno", nomeUnicoTag: true));

                if (webMethodReturn != null && elemento.Count() == 0)
                {
                    NFSETransmitir.Protocolo = GetValorTag(webMethodReturn.ToString(), "Protocolo");
                    return NFSETransmitir.Protocolo;
                }
                return "";
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }

        /// <summary>
        /// Cuts out the text of the first element written exactly as "&lt;name&gt;", so a tag with
        /// attributes or a prefix is not found and String.Empty is returned. For example,
        /// "&lt;a&gt;&lt;Protocolo&gt;42&lt;/Protocolo&gt;&lt;/a&gt;" first becomes
        /// "&lt;Protocolo&gt;42&lt;/Protocolo&gt;&lt;/a&gt;", then "&lt;Protocolo&gt;42", and
        /// finally "42". If the closing tag is missing, IndexOf returns -1 and Remove throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            if (xml != null)
            {
                if (!String.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
                {
                    var value = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    value = value.Remove(value.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");
                    return value;
                }
            }
            return String.Empty;
        }

        /// <summary>
        /// Builds the same status query as GetXmlConsultarSituacaoLoteRpsEnvio, but takes the
        /// provider from NFSETransmitir and the protocol from the argument. The polling loop calls
        /// it for every attempt.
        /// </summary>
        private string GetConsultarLoteRpsEnvio(string protocolo)
        {
            string datas = GetXml(new ConsultarLoteRpsEnvio
            {
                Prestador = new tcIdentificacaoPrestador
                {
                    Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                    InscricaoMunicipal = NFSETransmitir.Prestador.IM
                },
                Protocolo = protocolo
            });

            StringBuilder sb = new StringBuilder();
            sb.Append("<tem:ConsultarLoteRps>");
            sb.Append("<tem:xmlEnvio><![CDATA[");
            sb.Append(datas.Replace("xmlns=\"http://www.abrasf.org.br/nfse.xsd\"", ""));
            sb.Append("]]></tem:xmlEnvio>");
            sb.Append("</tem:ConsultarLoteRps>");
            datas = sb.ToString();

            return datas;
        }

        /// <summary>
        /// Always returns an array with a single RPS, which matches QuantidadeRps = 1 in the batch.
        /// The Id joins "rps", Numero and Serie, so number 15 with series "A" gives "rps15A".
        /// </summary>
        private tcRps[] GetListaRps()
        {
            tcRps[] Rps = new tcRps[] 
            { 
                new tcRps
                {
                    InfRps = new tcInfRps
                    {
                        Id = "rps"+NFSETransmitir.Numero+NFSETransmitir.Serie,
                        IdentificacaoRps = GetIdentificacaoRps(),
                        DataEmissao = new DateTime(NFSETransmitir.DataEmissao.Year, NFSETransmitir.DataEmissao.Month,NFSETransmitir.DataEmissao.Day, NFSETransmitir.DataEmissao.Hour, NFSETransmitir.DataEmissao.Minute, NFSETransmitir.DataEmissao.Second),
                        NaturezaOperacao = (sbyte)NFSETransmitir.NaturezaOperacao,
                        OptanteSimplesNacional = (sbyte)NFSETransmitir.OptanteSimplesNacional,
                        IncentivadorCultural = (sbyte)NFSETransmitir.IncentivadorCultural,
                        RegimeEspecialTributacao = (sbyte)NFSETransmitir.RegimeEspecialTributacao,
                        Status = (sbyte)NFSETransmitir.Status,
                        Servico = GetServico(),
                        Prestador = GetPrestador(),
                        Tomador = GetTomador()
                    }
                }
            };

            return Rps;
        }

        /// <summary>
        /// Tipo is always 1, and Numero and Serie are the same values used in the RPS Id.
        /// </summary>
        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            return new tcIdentificacaoRps
            {
                Numero = NFSETransmitir.Numero,
                Serie = NFSETransmitir.Serie,
                Tipo = 1,
            };
        }

        /// <summary>
        /// Maps the tomador data from NFSETransmitir. The document type is chosen by character
        /// count: more than 11 characters, such as 14 digits, is tagged Cnpj, and 11 or fewer is
        /// tagged Cpf, so the value must hold digits only.
        /// </summary>
        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador
            {
                RazaoSocial = NFSETransmitir.Tomador.RazaoSocial,
                IdentificacaoTomador = new tcIdentificacaoTomador
                {
                    CpfCnpj = new tcCpfCnpj
                    {
                        Item = NFSETransmitir.Tomador.CPFCNPJ,
                        ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                    }
                },
                Endereco = new tcEndereco
                {
                    Endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                    Numero = NFSETransmitir.Tomador.Endereco.Numero,
                    Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                    Cep = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP),
                    CodigoMunicipio = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                    Uf = NFSETransmitir.Tomador.Endereco.UF,
                },
                Contato = new tcContato()
                {
                    Telefone = NFSETransmitir.Tomador.Telefone,
                    Email = NFSETransmitir.Tomador.Email
                }

            };
        }

        /// <summary>
        /// The provider is identified by CNPJ and municipal registration only. The same pair is
        /// used in the batch header.
        /// </summary>
        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador
            {
                Cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                InscricaoMunicipal = NFSETransmitir.Prestador.IM
            };
        }

        /// <summary>
        /// The municipality code comes from the provider, not from the service data.
        /// </summary>
        private tcDadosServico GetServico()
        {
            return new tcDadosServico
            {
                CodigoMunicipio = NFSETransmitir.Prestador.CodigoMunicipio,                
                CodigoTributacaoMunicipio = NFSETransmitir.Servico.CodigoTributacaoMunicipio,
                CodigoCnae = NFSETransmitir.Servico.CodigoCnae,
                Discriminacao = NFSETransmitir.Servico.Discriminacao,
                ItemListaServico = NFSETransmitir.Servico.ItemListaServico,                       
                Valores = GetTcValoresDeclaracaoServico()
            };
        }

        /// <summary>
        /// Copies the amounts as given, and nothing is computed here: for example, ValorLiquidoNfse
        /// is not derived from the other values. IssRetido is cast to sbyte.
        /// </summary>
        private tcValores GetTcValoresDeclaracaoServico()
        {
            return new tcValores
            {
                BaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                IssRetido = (sbyte)NFSETransmitir.Servico.IssRetido,
                ValorIss = NFSETransmitir.Servico.ValorIss,
                ValorIssRetido = NFSETransmitir.Servico.ValorIssRetido,
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorIr = NFSETransmitir.Servico.ValorIr,
                Aliquota = NFSETransmitir.Servico.Aliquota,
                ValorLiquidoNfse = NFSETransmitir.Servico.ValorLiquidoNfse
            };
        }

        /// <summary>
        /// Turns a response into a dictionary keyed by message Codigo, using every MensagemRetorno
        /// element in it. A response with no such element gives an empty dictionary. The text must
        /// parse as XML once the declaration is removed.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            webMethodReturn = webMethodReturn.ToString().Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            if (webMethodReturn is Dictionary<string, string>)
                return webMethodReturn as Dictionary<string, string>;

            var erros = new Dictionary<string, string>();
            var mensagensRetorno = XDocumentUtils.ToXDocument(webMethodReturn).Root.XPathSelectElements(
                XDocumentUtils.ToXPathElement("MensagemRetorno", nomeUnicoTag: true));

            // The response type is detected by its root name in the text. Batch results keep the
            // whole response in Xml. Each message key is its Codigo, and messages sharing a Codigo
            // are joined on new lines.
            if (webMethodReturn.ToString().Contains("ConsultarLoteRpsResposta"))
            {
                Xml = webMethodReturn.ToString();
                // Each value is Mensagem followed directly by Correcao. A second message with the
                // same Codigo is added on a new line, so two E10 messages "A" and "B" give
                // "A\r\nB".
                foreach (var itemRetorno in mensagensRetorno)
                    erros[XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Codigo", false))] = (erros.TryGetValue(XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Codigo", false)), out var anterior) ? anterior + "\r\n" : "") + (
                        XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Mensagem", false)) +
                        XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Correcao", false)));
            }
            else if (webMethodReturn.ToString().Contains("CancelarNfseResposta"))
            {
                // In cancellation responses, code E79 keeps its Mensagem and adds a hint to use
                // the status query. Every other code keeps only its Correcao text.
                foreach (var itemRetorno in mensagensRetorno)
                {
                    //Tratamento Especifico nota cancelada para NFE de Serviço
                    erros[XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Codigo", false))] = (erros.TryGetValue(XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Codigo", false)), out var anterior) ? anterior + "\r\n" : "") + (
                        XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Codigo", false)) == "E79"
                            ? XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Mensagem", false)) + ".\r\nUtilize a Consulta Status NFS-e!"
                            : XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Correcao", false)));
                }

                // When the cancellation has no messages and the response contains
                // InfPedidoCancelamento, Xml takes the response text, so GetNFSERetorno returns
                // it. Otherwise Xml keeps the signed request.
                if (erros.Count == 0 && webMethodReturn.ToString().Contains("InfPedidoCancelamento"))
                    Xml = webMethodReturn.ToString();
            }
            else
                foreach (var itemRetorno in mensagensRetorno)
                    erros[XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Codigo", false))] = (erros.TryGetValue(XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Codigo", false)), out var anterior) ? anterior + "\r\n" : "") + (
                        XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Mensagem", false)) +
                        XDocumentUtils.GetNodeValue(itemRetorno, XDocumentUtils.ToXPathElement("Correcao", false), value => "\r\nCorreção: " +
                            value));

            return erros;
        }

        /// <summary>
        /// A WSDL address set in ConfiguracaoNFSe takes precedence over GetWsdl. A null
        /// configuration or an empty address falls back to it.
        /// </summary>
        private string GetWsdlProninV2()
        {
            if (String.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl))
                return GetWsdl();
            else
                return ConfiguracaoNFSe.EnderecoWsdl;
        }

        #endregion Metodos Privados

        #region Metodos Sobrescritos

        /// <summary>
        /// Sets the service name and the SOAP actions used for transmitting, querying and
        /// cancelling. The query action is also the one used by the polling loop.
        /// </summary>
        protected override void InitializeParameters()
        {
            base.ServiceName = "NFSeIntegracao";
            base.TrasmitirWebServiceMethodName = "http://tempuri.org/INFSEGeracao/RecepcionarLoteRps";
            base.ConsultarWebServiceMethodName = "http://tempuri.org/INFSEConsultas/ConsultarLoteRps";
            base.CancelarWebServiceMethodName = "http://tempuri.org/INFSEGeracao/CancelarNfse";
        }

        /// <summary>
        /// Production selects the production endpoint, and any other Ambiente value selects the
        /// test endpoint.
        /// </summary>
        protected override string GetWsdl()
        {
            return (Ambiente == DocumentosEletronicos.Resources.Enums.Ambiente.Producao ? "http://nfse2.patobranco.pr.gov.br/NFSe.Portal.Integracao/Services.svc?wsdl" : "http://nfse2.patobranco.pr.gov.br/NFSe.Portal.Integracao.teste/Services.svc?wsdl");
        }

        /// <summary>
        /// Removes the xsi and xsd namespace declarations before parsing. For Consultar, the result
        /// Xml is always the response. For other operations, it is the stored Xml whenever that is
        /// non-empty.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // The exact attribute text, including its leading space, must match for the
                // removal to happen.
                webMethodReturn = webMethodReturn.ToString().Replace(" xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\"", "").Replace(" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"", "");

                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = !string.IsNullOrEmpty(Xml) && CurrentOperation != Operation.Consultar ? Xml : webMethodReturn.ToString(),
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch (Exception ex)
            {
                // When parsing fails, Mensagens carries the exception message and the stored Xml is
                // joined to the raw response with " - ".
                return new NFSERetorno()
                {
                    Mensagens = new Dictionary<string, string> { { "Erro", ex.Message } },
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml + " - " + webMethodReturn.ToString()
                };
            }
        }

        /// <summary>
        /// The base call gets a single argument: the CDATA-wrapped batch, which is also left in
        /// Xml.
        /// </summary>
        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[]
            {
                GetXmlEnviarLoteRpsEnvio()
            };
        }

        /// <summary>
        /// The single argument is the wrapped and signed cancellation request.
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[]
            {
                GetXmlCancelarNfseEnvio(dados)
            };
        }

        /// <summary>
        /// The single argument is the wrapped status query. Building it may also store the protocol
        /// in NFSETransmitir.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return new object[]
            {
                GetXmlConsultarSituacaoLoteRpsEnvio(dados)
            };
        }

        /// <summary>
        /// A new client is created on every call, which includes each polling attempt, so a changed
        /// WSDL setting is used from the next call on.
        /// </summary>
        protected override IWebService GetWebService()
        {
            return new SoapProninWebService(GetWsdlProninV2(), Certificado, "");
        }

        #endregion Metodos Sobrescritos
    }
}
