/*
 * Builds, signs and wraps the SOAP payloads for a municipal NFS-e service, and reads its replies.
 * A send builds a one-note lot from the inherited NFSETransmitir state through the chain of Get*
 * builders, then serializes, signs, schema-checks and wraps it. When the send reply is accepted,
 * GetReturnTrasmitir stores the lot number as Protocolo, waits, and immediately requests the lot
 * status. Status and cancel requests are signed the same way. Replies are unescaped, stripped of
 * their wrappers and turned into messages by GetMensagensRetorno. GetPedidoStatusLote reads
 * Protocolo and Prestador from NFSETransmitir, so those must be set before it runs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Extensions;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias
{
    internal sealed class NotaNfseCaxias : NotaEletronicaServico
    {
        public NotaNfseCaxias(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// These schemas are used only by the send path. The signature core schema is included
        /// because the signature is appended before validation, so the signature element is checked
        /// as well.
        /// </summary>
        private string[] GetSchemas()
        {
            return new[]
                                {
                                    Properties.Resources.Caxias_nfse,
                                    Properties.Resources.Caxias_xmldsig_core_schema20020212,
                };
        }

        private string GetXmlEnviarLoteRpsEnvio()
        {
            var xsdNfse = new envioLote
            {
                CNPJ = NFSETransmitir.Prestador.CPFCNPJ,
                versao = "1.0",
                dhTrans = GetdhTrans(),
                NFSe = GetNFSe()
            };

            // This step runs on the object graph before serialization, so it can affect which
            // optional elements are written.
            SetSpecifiedProperty(xsdNfse);

            var xmlDocumentNfse = XmlUtils.SerializarToXmlDocument(xsdNfse, true);

            // The lot element carries versao "1.0", while infNFSe gets versao "1.1". That
            // attribute is added to the DOM after serialization, so it is not part of the
            // serialized classes.
            var attribute = xmlDocumentNfse.CreateAttribute("versao");
            attribute.Value = "1.1";

            // Index 0 is enough because GetNFSe always builds exactly one NFSe.
            xmlDocumentNfse.GetElementsByTagName("infNFSe")[0].Attributes.Append(attribute);
            var xmlNfse = GetXml(xmlDocumentNfse);

            // The signature is computed over the whole serialized lot with an empty reference. It
            // is then spliced in by text replacement as the last child of envioLote.
            var signature = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(xmlNfse), "", Certificado);

            xmlNfse = xmlNfse.Replace("</envioLote>", signature + "</envioLote>");

            // Validation runs on the final signed text, so whatever the schemas reject here never
            // reaches the web service.
            XmlUtils.ValidadeSchema(xmlNfse, GetSchemas());

            // The lot travels as the content of an xml element inside the operation element, so
            // its declaration is removed. This Replace matches only the exact lowercase utf-8
            // declaration.
            var result = string.Format("<tns:enviarLoteNotas xmlns:tns=\"http://ws.pc.gif.com.br/\"><xml>{0}</xml></tns:enviarLoteNotas>",
                                       xmlNfse.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", ""));

            // Xml is stored so that GetNFSERetorno can return the signed lot instead of the
            // service reply.
            Xml = result;

            return result;
        }

        private string GetdhTrans()
        {
            // Uses 24-hour time with a space between date and time, not the ISO "T" separator.
            return NFSETransmitir.DataEmissao.ToString("yyyy-MM-dd HH:mm:ss");

        }

        private string GetRefNF()
        {
            // Concatenates the first two characters of the provider municipality code, the CNPJ,
            // "98", the series left-padded to 3 and the number left-padded to 9 twice. For
            // example, Serie "1" and Numero "45" contribute "001000000045000000045". A
            // municipality code shorter than two characters makes Substring throw.
            return (NFSETransmitir.Prestador.CodigoMunicipio.ToString().Substring(0, 2) +
                    NFSETransmitir.Prestador.CPFCNPJ +
                    "98" +
                    NFSETransmitir.Serie.PadLeft(3, '0') +
                    NFSETransmitir.Numero.PadLeft(9, '0') +
                    NFSETransmitir.Numero.PadLeft(9, '0')).ToString();
        }

        private string GethEmi()
        {

            // Hour and minute only, on a 24-hour clock, taken from the same DataEmissao as dEmi.
            return (NFSETransmitir.DataEmissao.ToString("HH:mm")).ToString();

        }

        private string GetCNFSe()
        {
            // Numero "45" becomes "000000045", the same padding used twice inside refNF.
            return NFSETransmitir.Numero.PadLeft(9, '0');
        }

        private string GetRegimeTrib()
        {
            // MEEPPSimplesNacional maps to "1" and MEISimplesNacional maps to "2". Every other
            // regime value maps to "3".
            if (NFSETransmitir.RegimeEspecialTributacao == RegimeEspecialTributacao.MEEPPSimplesNacional)
                return "1";
            else if (NFSETransmitir.RegimeEspecialTributacao == RegimeEspecialTributacao.MEISimplesNacional)
                return "2";
            else
                return "3";
        }

        /// <summary>
        /// Returns the text between the first "&lt;name&gt;" and the next "&lt;/name&gt;". It
        /// returns empty when the input is null or empty, or when the exact opening tag is absent;
        /// a tag with attributes is not matched.
        /// </summary>
        private string GetTagValue(string xml, string name)
        {
            if (xml != null && !string.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
            {
                dynamic i = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                // Worked example: with "a<sit>100</sit>b" the first Remove leaves
                // "<sit>100</sit>b". Cutting from "</sit>" leaves "<sit>100", and the Replace
                // yields "100". The calls bind at run time through dynamic.
                return (i.Remove(i.IndexOf("</" + name + ">"), i.Length - i.IndexOf("</" + name + ">")).Replace("<" + name + ">", ""));
            }


            return string.Empty;
        }

        /// <summary>
        /// The lot number is taken from dados.Numero and the CNPJ from the provider in dados.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(_NFSE.Resources.Class.NFSECancelar dados)
        {
            var xsdPedidoCancelamentoLote = new pedidoCancelamentoLote
            {
                cLote = dados.Numero,
                CNPJ = dados.Prestador.CPFCNPJ
            };

            var signature = XmlUtils.Serializar(xsdPedidoCancelamentoLote, false, null);

            var xmlDocumentNfse = XmlUtils.GetXmlDocument(signature);
            // The cancel request is signed over the whole document with an empty reference, the
            // same way as the send and status requests.
            var signatureDocumentNfse = XmlUtils.GetSignature(xmlDocumentNfse, "", Certificado);

            signature = signature.Replace("</pedidoCancelamentoLote>", signatureDocumentNfse + "</pedidoCancelamentoLote>");
            // This path strips a utf-16 declaration, unlike the send path, which strips the utf-8
            // one.
            signature = signature.Replace("<?xml version=\"1.0\" encoding=\"utf-16\"?>", "");


            var result = string.Format("<tns:cancelarLote xmlns:tns=\"http://ws.pc.gif.com.br/\"><xml>{0}</xml></tns:cancelarLote>",
                                      signature);

            return result;
        }


        /// <summary>
        /// A lot always holds a single NFSe, built from the single NFSETransmitir.
        /// </summary>
        private NFSe[] GetNFSe()
        {
            var value = new[]
                            {
                                new NFSe
                                    {
                                        infNFSe = GetinfNFSe()
                                    }
                            };
            return value;
        }

        private infNFSe GetinfNFSe()
        {

            // infAdicLT carries the provider municipality code as text.
            infNFSe info = new infNFSe()
            {
                Id = GetId(),
                prest = GetPrest(),
                TomS = GetTomS(),
                det = GetDet(),
                total = GetTotal(),
                infAdicLT = NFSETransmitir.Prestador.CodigoMunicipio.ToString()
            };


            return info;
        }

        private total GetTotal()
        {
            // vServ and vtNF both take ValorServico, while vtLiq takes ValorLiquidoNfse. All three
            // go through FormatarValor, so they use a dot as decimal separator.
            var value = new total
                     {
                         vServ = NFSETransmitir.Servico.ValorServico.FormatarValor(),
                         vtNF = NFSETransmitir.Servico.ValorServico.FormatarValor(),
                         vtLiq = NFSETransmitir.Servico.ValorLiquidoNfse.FormatarValor(),
                         ISS = GetISS()
                     };
            return value;
        }

        private ISS GetISS()
        {
            var value = new ISS
                            {
                                vISS = NFSETransmitir.Servico.ValorIss.FormatarValor()
                            };
            return value;
        }

        private TomS GetTomS()
        {
            // An 11-digit document is written as CPF and a 14-digit one as CNPJ. The choice
            // depends only on whether the length is below 14.
            var value = new TomS
                     {
                         ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length < 14 ? ItemChoiceType.CPF : ItemChoiceType.CNPJ,
                         Item = NFSETransmitir.Tomador.CPFCNPJ,
                         ender = GetEnder(),
                         xNome = NFSETransmitir.Tomador.RazaoSocial
                     };
            return value;
        }

        private ender GetEnder()
        {
            // The customer city comes from Tomador.Endereco. The country code and name are fixed,
            // matching GetEnd.
            var value = new ender
                            {
                                cMun = NFSETransmitir.Tomador.Endereco.CodigoMunicipio.ToString(),
                                xMun = NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
                                UF = NFSETransmitir.Tomador.Endereco.UF,
                                cPais = "01058",
                                xPais = "Brasil"
                            };
            return value;
        }

        private prest GetPrest()
        {
            var value = new prest
                            {
                                CNPJ = NFSETransmitir.Prestador.CPFCNPJ,
                                xNome = NFSETransmitir.Prestador.RazaoSocial,
                                IM = NFSETransmitir.Prestador.IM,
                                end = GetEnd(),
                                regimeTrib = GetRegimeTrib(),
                            };
            return value;
        }

        private end GetEnd()
        {
            // cMun here takes Prestador.CodigoMunicipio rather than a code from the address, so it
            // matches localTributacao and infAdicLT.
            var value = new end
                            {
                                xLgr = NFSETransmitir.Prestador.Endereco.Logradouro,
                                nro = NFSETransmitir.Prestador.Endereco.Numero,
                                xBairro = NFSETransmitir.Prestador.Endereco.Bairro,
                                cMun = NFSETransmitir.Prestador.CodigoMunicipio.ToString(),
                                xMun = NFSETransmitir.Prestador.Endereco.DescricaoMunicipio,
                                UF = NFSETransmitir.Prestador.Endereco.UF,
                                CEP = NFSETransmitir.Prestador.Endereco.CEP.ToString(),
                                cPais = "01058",
                                xPais = "Brasil"
                            };
            return value;
        }


        private Resources.Class.Id GetId()
        {

            // cNFSe is the zero-padded number while nNFSe is the raw Numero. mod "98" matches the
            // "98" embedded in refNF. ambienteEmi is "1" only for Ambiente.Producao and "2"
            // otherwise.
            var value = new Resources.Class.Id
                            {
                                cNFSe = GetCNFSe(),
                                mod = "98",
                                serie = "S",
                                nNFSe = NFSETransmitir.Numero,
                                dEmi = NFSETransmitir.DataEmissao,
                                hEmi = GethEmi(),
                                tpNF = "1",
                                refNF = GetRefNF(),
                                tpEmis = "N",
                                ambienteEmi = Ambiente == Ambiente.Producao ? "1" : "2",
                                formaEmi = "2",
                                empreitadaGlobal = "2"
                            };

            return value;
        }

        private det[] GetDet()
        {
            // The lot always has one item, numbered "1", holding all service values.
            var detalhe = new[]
                              {
                                  new det
                                      {
                                          nItem = "1",
                                          serv = Getserv()
                                      }
                              };

            return detalhe;
        }

        private serv Getserv()
        {
            // cLCServ is the number GetNumber extracts from ItemListaServico, left-padded to four
            // characters, so "105" becomes "0105". vUnit is ValorServico divided by Quantidade,
            // for example 100 / 4 gives 25. A zero Quantidade makes decimal division throw
            // DivideByZeroException. pISS carries Aliquota only when the provider is not a Simples
            // Nacional optant, and "0.00" otherwise.
            var value = new serv
                            {
                                cServ = NFSETransmitir.Servico.CodigoMunicipioTributacaoServico,
                                cLCServ = Mivorio.PequenasEmpresas.Utils.StringExtensions.GetNumber(NFSETransmitir.Servico.ItemListaServico).PadLeft(4, '0'),
                                xServ = NFSETransmitir.Servico.Discriminacao,
                                localTributacao = NFSETransmitir.Prestador.CodigoMunicipio.ToString(),
                                localVerifResServ = "1",
                                uTrib =NFSETransmitir.Servico.Unidade,
                                qTrib = NFSETransmitir.Servico.Quantidade.ToString(),
                                vUnit = (NFSETransmitir.Servico.ValorServico/NFSETransmitir.Servico.Quantidade).FormatarValor(),
                                vServ = NFSETransmitir.Servico.ValorServico.FormatarValor(),
                                vDesc = NFSETransmitir.Servico.DescontoIncondicionado.FormatarValor(),
                                pISS = NFSETransmitir.OptanteSimplesNacional == Confirmacao.Nao ? NFSETransmitir.Servico.Aliquota.FormatarValor() : "0.00"
                            };
            return value;
        }

        /// <summary>
        /// Lot number and CNPJ come from NFSETransmitir, which is set beforehand by
        /// GetWebMethodParamsConsultar or by GetReturnTrasmitir.
        /// </summary>
        private object GetPedidoStatusLote(_NFSE.Resources.Class.NFSEConsultar dados)
        {
            var xsdPedidoStatusLote = new pedidoStatusLote
            {
                cLote = NFSETransmitir.Protocolo,
                CNPJ = NFSETransmitir.Prestador.CPFCNPJ
            };

            var xmlDocumentNfse = XmlUtils.Serializar(xsdPedidoStatusLote, false, null);
            var signature = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(xmlDocumentNfse), "", Certificado);

            xmlDocumentNfse = xmlDocumentNfse.Replace("</pedidoStatusLote>", signature + "</pedidoStatusLote>");

            xmlDocumentNfse = xmlDocumentNfse.Replace("<?xml version=\"1.0\" encoding=\"utf-16\"?>", "");

            // The result is returned as object but is always this string, wrapped in the status
            // operation element.
            return "<tns:obterCriticaLote xmlns:tns=\"http://ws.pc.gif.com.br/\"><xml>" + xmlDocumentNfse + "</xml></tns:obterCriticaLote>";
        }


        /// <summary>
        /// Removes the wrappers of the status and cancel responses and the return element. It then
        /// turns escaped angle brackets back into markup and drops the uppercase UTF-8 declaration,
        /// leaving the inner XML parseable. Other entities such as &amp;amp; are left as they are.
        /// </summary>
        private object CorrigirRetorno(object webMethodReturn)
        {
            webMethodReturn = webMethodReturn.ToString().Replace("<tns:obterCriticaLoteResponse xmlns:tns=\"http://ws.pc.gif.com.br/\">", "");
            webMethodReturn = webMethodReturn.ToString().Replace("</tns:obterCriticaLoteResponse>", "");
            webMethodReturn = webMethodReturn.ToString().Replace("<tns:cancelarLoteResponse xmlns:tns=\"http://ws.pc.gif.com.br/\">", "");
            webMethodReturn = webMethodReturn.ToString().Replace("</tns:cancelarLoteResponse>", "");
            webMethodReturn = webMethodReturn.ToString().Replace("<return>", "");
            webMethodReturn = webMethodReturn.ToString().Replace("</return>", "");
            webMethodReturn = webMethodReturn.ToString().Replace("&lt;", "<");
            webMethodReturn = webMethodReturn.ToString().Replace("&gt;", ">");
            webMethodReturn = webMethodReturn.ToString().Replace("<?xml version=\"1.0\" encoding=\"UTF-8\"?>", "");

            return webMethodReturn; 
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var result = new Dictionary<string, string>();
            var nomeTag = "";
            var isCN = false;
            // This check must come before CorrigirRetorno, because CorrigirRetorno removes the
            // wrapper name being tested.
            if (webMethodReturn.ToString().Contains("obterCriticaLoteResponse"))
            {
                isCN = true;
                nomeTag = "mot";
            }


            webMethodReturn = CorrigirRetorno(webMethodReturn);
            var document = XmlUtils.GetXmlDocument(webMethodReturn.ToString());

            // Status and cancel-confirmation replies list reasons in mot elements, and other
            // replies use motivos.
            if (webMethodReturn.ToString().Contains("confirmaCancelamentoLote"))
                nomeTag = "mot";
            else if (!isCN)
                nomeTag = "motivos";

            var elementos = XDocumentUtils.ToXDocument(webMethodReturn)
                .Root
                .XPathSelectElements(XDocumentUtils.ToXPathElement(nomeTag, true));

            // A reply whose text contains neither "aceita" nor "Protocolo" counts as a rejection,
            // and each reason becomes a correction message.
            if (!document.InnerText.Contains("aceita") && !document.InnerText.Contains("Protocolo"))
            {
                foreach (var mot in elementos)
                {
                    // "Error" is replaced before the key is cut, so the offsets below apply to the
                    // replaced text.
                    mot.Value = mot.Value.Replace("Error", "\r\n\r");
                    // The key uses characters 3 to 6 of the value, so "ABC1234 texto" gives
                    // "Corrigir - 1234". A value shorter than seven characters makes Substring
                    // throw, and a repeated key makes Add throw. GetNFSERetorno catches both
                    // cases.
                    result.Add("Corrigir - " + mot.Value.Substring(3, 4), mot.Value);
                }
            }
            else
            {
                // On an accepted reply, only status replies produce messages, keyed "Situação".
                if (isCN)
                {
                    foreach (var mot in elementos)
                        result.Add("Situação", mot.Value);
                }
            }
            return result;
        }

        protected override IWebService GetWebService()
        {
            // A new client is built on every call, and GetReturnTrasmitir calls this again for its
            // follow-up status request.
            return new CaxiasRSSoapWebService(GetWsdl(), Certificado);
        }

        protected override string GetWsdl()
        {
            // Ambiente.Producao selects the production endpoint, and any other value selects the
            // homologation endpoint.
            return Ambiente == Ambiente.Producao
                       ? "https://nfse.caxias.rs.gov.br/portal/Servicos?wsdl"
                       : "https://nfsehomol.caxias.rs.gov.br/portal/Servicos?wsdl";
        }

        protected override void InitializeParameters()
        {
            // These method names match the operation elements that the payload builders wrap
            // around each request.
            ServiceName = "ServicosService";
            TrasmitirWebServiceMethodName = "enviarLoteNotas";
            CancelarWebServiceMethodName = "cancelarLote";
            ConsultarWebServiceMethodName = "obterCriticaLote";
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {

            // A null reply skips parsing and still goes on to the status request with whatever
            // Protocolo is already set.
            if (webMethodReturn != null)
            {
                var documento = XmlUtils.GetXmlDocument(webMethodReturn.ToString());


                var situacao = GetTagValue(documento.InnerText, "sit");
                var numeroLote = GetTagValue(documento.InnerText, "cLote");



                // Any sit value other than "100" returns the raw send reply without polling.
                if (situacao != "100")
                    return webMethodReturn;

                // Storing cLote as Protocolo is what lets GetPedidoStatusLote address this lot.
                NFSETransmitir.Protocolo = numeroLote;
            }

            // Blocks the calling thread for 5000 ms before the status request.
            Thread.Sleep(5000);
            // The fresh NFSEConsultar only fills the parameter, because the request content comes
            // from NFSETransmitir.
            return GetWebService().ExecuteMethod<object>("obterCriticaLote", GetPedidoStatusLote(new _NFSE.Resources.Class.NFSEConsultar()));
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[]
                       {
                           GetXmlCancelarNfseEnvio(dados)
                       };
        }

        protected override object[] GetWebMethodParamsConsultar(_NFSE.Resources.Class.NFSEConsultar dados)
        {
            // NFSETransmitir is created when absent so that GetPedidoStatusLote can read the
            // Protocolo and Prestador copied from dados.
            if (NFSETransmitir == null)
                NFSETransmitir = new _NFSE.Resources.Class.NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[]
                       {
                           GetPedidoStatusLote(dados)
                       };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[]
                       {
                           GetXmlEnviarLoteRpsEnvio()
                       };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            // Unescaping first lets the obterCriticaLoteResponse check in GetMensagensRetorno see
            // the raw wrapper names.
            webMethodReturn = webMethodReturn.ToString().Replace("&lt;", "<").Replace("&gt;", ">");
            

            try
            {
                // GetMensagensRetorno runs twice, once for Mensagens and once for the Xml
                // decision. Xml becomes the reply only when there are no messages and either no
                // lot was stored or the operation is Consultar; otherwise it keeps the signed lot.
                // After a successful send, this means Xml stays the signed envelope.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = (string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar) && GetMensagensRetorno(webMethodReturn.ToString()).Count == 0
                            ? webMethodReturn.ToString()
                            : Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch
            {
                // Any failure, such as unparseable XML, a short reason or a duplicate key, yields
                // a result holding only the reply text.
                return new NFSERetorno { Xml = webMethodReturn.ToString() };
            }
        }
    }
}
