/*
 * Builds the XML for this municipal NFS-e web service, signs it, sends it and turns the replies
 * into NFSERetorno objects. It can send a batch of RPS, query a batch by protocol, or cancel an
 * invoice. To send, GetWebMethodParamsTransmitir asks GetXmlRpsEnvio for the document; it
 * assembles the batch from the many getters that read the shared NFSETransmitir, signs it, escapes
 * it and wraps it in an Execute envelope. GetReturnTrasmitir then takes the protocol from the
 * reply and runs a batch query at once. The Xml and ServiceName fields are shared state: the WSDL
 * getters set ServiceName, and the build and reply steps read and overwrite Xml.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCanoas.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.Utils;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using System.Xml.Linq;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCanoas
{
    internal sealed class NotaNfseCanoas : NotaEletronicaServico
    {
        /// <summary>
        /// Passes the certificate and environment straight to the base class, which keeps them in
        /// Certificado and Ambiente for signing and for choosing endpoints.
        /// </summary>
        public NotaNfseCanoas(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// Picks the response type by looking for its root element name in the raw text. The
        /// situation query is tested before the other names so its longer name is matched first.
        /// Text that matches no name is still read as a cancellation response.
        /// </summary>
        private object GetItens(string xmlWebMethodReturn)
        {
            if (xmlWebMethodReturn.Contains("ConsultarSituacaoLoteRpsResposta"))
                return xmlWebMethodReturn.Deserializar<ConsultarSituacaoLoteRpsResposta>().Items[0];
            else if (xmlWebMethodReturn.Contains("EnviarLoteRpsResposta"))
                return xmlWebMethodReturn.Deserializar<EnviarLoteRpsResposta>().Items[0];
            else if (xmlWebMethodReturn.Contains("ConsultarLoteRpsResposta"))
                return xmlWebMethodReturn.Deserializar<ConsultarLoteRpsResposta>().Item;
            else if (xmlWebMethodReturn.Contains("CancelarNfseResposta"))
                return xmlWebMethodReturn.Deserializar<CancelarNfseResposta>().Item;
            else
                return xmlWebMethodReturn.Deserializar<CancelarNfseResposta>().Item;
        }

        private string[] GetSchemas()
        {
            // Both schema resources go to every GetXml call in this class, so every payload is
            // serialized against the same pair.
            return new[] { DocumentosEletronicos.Properties.Resources.Canoas_nfse, DocumentosEletronicos.Properties.Resources.Canoas_core };
        }

        private string GetWsdlConsultarLote()
        {
            // Setting ServiceName here is a side effect the SOAP call relies on, so this getter
            // must run before the SoapWebService is built.
            ServiceName = @"ConsultarLoteRps";
            return Ambiente == Ambiente.Producao ? 
                @"https://e-nfs.com.br/e-nfs_canoas/servlet/aconsultarloterps?wsdl" : 
                @"http://homologa.e-nfs.com.br/canoas/servlet/aconsultarloterps?wsdl";
        }

        private string GetWsdlCancelar()
        {
            // Like the query getter, this sets ServiceName to the cancellation service before
            // returning the endpoint for the current Ambiente.
            ServiceName = @"CancelarNfse";
            return Ambiente == Ambiente.Producao ?
                 @"https://e-nfs.com.br/e-nfs_canoas/servlet/acancelarnfse?wsdl" :
                 @"http://homologa.e-nfs.com.br/canoas/servlet/acancelarnfse?wsdl";
        }

        private string PrepareParseToXml(string xml)
        {
            // The payload travels as the text of Nfsedadosmsg, not as child elements, so markup
            // characters are escaped. The ampersand is replaced first so the entities added
            // afterwards are not escaped again, e.g. "<a>&" becomes "&lt;a&gt;&amp;".
            xml = xml.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;");
            return xml;
        }

        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                // GetValorTag does the actual reading. If the reply has an opening Protocolo tag
                // but no closing one, it throws, and the catch below re-raises that as a plain
                // Exception whose message is the reply text.
                var values = webMethodReturn.ToXDocument().Root.XPathSelectElements(@"MensagemRetorno".ToXPathElement(true));
                if (webMethodReturn != null)
                {
                    // The protocol is stored on NFSETransmitir so GetNFSERetorno can report it
                    // later. A reply with no Protocolo tag stores and returns an empty string, and
                    // then GetReturnTrasmitir skips the query.
                    NFSETransmitir.Protocolo = GetValorTag(webMethodReturn.ToString(), "Protocolo");
                    return NFSETransmitir.Protocolo ;
                }

                return "";
            }
            catch
            {
                throw  new Exception(webMethodReturn.ToString());
            }
        }

        private string GetCabecalho()
        {
            // The header is fixed and is escaped the same way as the payload, because it is also
            // placed as text inside its envelope element.
            return PrepareParseToXml(@"<cabecalho xmlns=""http://nfse.abase.com.br/nfse.xsd"" versao=""201001""><versaoDados>V2010</versaoDados></cabecalho>");
        }

        private string GetIdRps()
        {
            // Links the signed RPS element to its Id, e.g. Numero "15" gives "Rps15". The batch Id
            // in GetLoteRps uses the same number with a "Lote" prefix.
            return "Rps" + NFSETransmitir.Numero;
        }

        private string GetXmlCancelar(NFSECancelar dados)
        {

            // The cancellation code "2" and the id "cancelar" are fixed. The id is also the
            // reference that the signature below is computed over.
            var cancelarNfse = new CancelarNfseEnvio()
            {
                Pedido = new tcPedidoCancelamento()
                {
                    InfPedidoCancelamento = new tcInfPedidoCancelamento()
                    {
                        id = "cancelar",
                        CodigoCancelamento = "2",
                        IdentificacaoNfse = new tcIdentificacaoNfse()
                        {
                            Cnpj = dados.Prestador.CPFCNPJ,
                            CodigoMunicipio = dados.Prestador.CodigoMunicipio,
                            InscricaoMunicipal = dados.Prestador.IM,
                            Numero = dados.Numero
                        }
                    }
                },

            };

            SetSpecifiedProperty(cancelarNfse);

            // Serializes once without a signature, with the xsi and xsd declarations removed, to
            // get the exact text that will be signed.
            var xmlNfse = RemoveNameSpace(GetXml(cancelarNfse, GetSchemas()));


            var signature = XmlUtils.GetSignature(xmlNfse.GetXmlDocument(), cancelarNfse.Pedido.InfPedidoCancelamento.id, Certificado);

            // The signature is attached to the object and the whole request is serialized again,
            // so the signed content goes out with its signature. The Xml field is not set here;
            // GetMensagensRetorno sets it only when a cancellation succeeds.
            cancelarNfse.Pedido.Signature = XmlUtils.Deserializar<SignatureType>(signature);

            return tratarXmlAbaco(PrepareParseToXml(RemoveNameSpace(GetXml(cancelarNfse, GetSchemas()))),"CancelarNfse");
        }

        private string GetXmlConsulta(string protocolo)
        {
            
            // The query is not signed. GetPrestador reads NFSETransmitir.Prestador, so
            // NFSETransmitir must already be filled, which GetWebMethodParamsConsultar makes sure
            // of.
            return tratarXmlAbaco(PrepareParseToXml(GetXml(new ConsultarLoteRpsEnvio()
                {
                    Prestador = GetPrestador(),
                    Protocolo = protocolo
                }, GetSchemas())),"ConsultarLoteRps");
        }

        private string GetSerie()
        {
            return NFSETransmitir.Serie;
        }

        private string GetXmlRpsEnvio()
        {
            var rps = new EnviarLoteRpsEnvio
            {
                LoteRps = GetLoteRps()
            };

            SetSpecifiedProperty(rps);

            // Serializes the batch with the schema namespace declarations stripped and keeps the
            // result in the shared Xml field, because the signature is computed over this text.
            Xml = GetXml(rps, GetSchemas()).Replace("xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\"", "").Replace("xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"", "");


            // Signs the element whose Id is the batch id, "Lote" followed by the number, with the
            // certificate given to the constructor.
            var signature = XmlUtils.GetSignature(Xml.GetXmlDocument(), rps.LoteRps.id, Certificado);

            rps.Signature = XmlUtils.Deserializar<SignatureType>(signature);

            // Serializes again so the document includes the Signature element, with the same
            // stripping as before. Xml keeps this unescaped signed document, and GetNFSERetorno
            // later reports it as the sent XML.
            Xml = GetXml(rps, GetSchemas()).Replace("xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\"", "").Replace("xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"", "");

            return tratarXmlAbaco(PrepareParseToXml(Xml),"RecepcionarLoteRPS");
        }

        private string RemoveNameSpace(string xml)
        {
            return xml.Replace("xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\"", "").Replace("xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"", "");
        }

        private string tratarXmlAbaco(string xmltratado,string evento)
        {
            StringBuilder retorno = new StringBuilder();
            // Builds the SOAP body element from the event name, e.g. "CancelarNfse" gives a
            // CancelarNfse.Execute element that holds the escaped header in Nfsecabecmsg and the
            // escaped payload in Nfsedadosmsg. Every operation calls the method "Execute", so this
            // element name is what tells them apart.
            retorno.Append("<"+evento+".Execute xmlns=\"http://www.e-nfs.com.br\">");
            retorno.Append("<Nfsecabecmsg>" + GetCabecalho() + "</Nfsecabecmsg>");
            retorno.Append("<Nfsedadosmsg>" + xmltratado + "</Nfsedadosmsg>");
            retorno.Append("</" + evento + ".Execute>");
            return retorno.ToString();

        }

        private string GetNumeroLote()
        {
            // The same Numero serves as the batch number, the RPS number and part of both
            // signature Ids.
            return NFSETransmitir.Numero;
        }

        private string GetInscricaoMunicipalPrestador()
        {
            // Removes separators, e.g. "12.345-6" becomes "123456". A null IM throws here.
            return NFSETransmitir.Prestador.IM.Replace("-", String.Empty).Replace(".", String.Empty);
        }

        private string GetCpfCnpjPrestador()
        {
            return NFSETransmitir.Prestador.CPFCNPJ;
        }

        private string GetRazaoSocialTomador()
        {
            return NFSETransmitir.Tomador.RazaoSocial;
        }

        private string GetInscricaoMunicipalTomador()
        {
            return NFSETransmitir.Tomador.IM;
        }

        private string GetNumeroEnderecoTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Numero;
        }

        private string GetLogradouroTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Logradouro;
        }

        private string GetEstadoTomador()
        {
            return NFSETransmitir.Tomador.Endereco.UF;
        }

        private string GetComplementoEnderecoTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Complemento;
        }

        private string GetBairroTomador()
        {
            return NFSETransmitir.Tomador.Endereco.Bairro;
        }

        private string GetTelefoneTomador()
        {
            if (!String.IsNullOrEmpty(NFSETransmitir.Tomador.Telefone))
            {
                return NFSETransmitir.Tomador.Telefone;
            }
            // When no phone is given, a placeholder made by StringRepeat from "0" and 11 is sent
            // instead of an empty value.
            return  StringExtensions.StringRepeat("0", 11);
        }

        private string GetEmailTomador()
        {
            if (!String.IsNullOrEmpty(NFSETransmitir.Tomador.Email))
            {
                return NFSETransmitir.Tomador.Email;
            }
            return string.Empty;
        }

        private string GetItemListaServico()
        {
            // Drops the dot from the service list item, e.g. "1.05" becomes "105".
            return NFSETransmitir.Servico.ItemListaServico.Replace(".", String.Empty);
        }

        private string GetDiscriminacaoServico()
        {
            return NFSETransmitir.Servico.Discriminacao;
        }

        private decimal GetBaseCalculo()
        {
            return NFSETransmitir.Servico.BaseCalculo;
        }

        private decimal GetAliquota()
        {
            return NFSETransmitir.Servico.Aliquota;
        }

        private decimal GetValorInss()
        {
            return NFSETransmitir.Servico.ValorInss;
        }

        private decimal GetValorIr()
        {
            return NFSETransmitir.Servico.ValorIr;
        }

        private decimal GetValorIss()
        {
            return NFSETransmitir.Servico.ValorIss;
        }

        private decimal GetValorIssRetido()
        {
            return NFSETransmitir.Servico.ValorIssRetido;
        }

        private decimal GetValorLiquido()
        {
            return NFSETransmitir.Servico.ValorLiquidoNfse;
        }

        private decimal GetValorServico()
        {
            return NFSETransmitir.Servico.ValorServico;
        }

        private decimal GetValorPis()
        {
            return NFSETransmitir.Servico.ValorPis;
        }

        private decimal GetValorDeducao()
        {
            return NFSETransmitir.Servico.ValorDeducoes;
        }

        private decimal GetValorCsll()
        {
            return NFSETransmitir.Servico.ValorCsll;
        }

        private decimal GetValorCofins()
        {
            return NFSETransmitir.Servico.ValorCofins;
        }

        private decimal GetOutrasRetencoes()
        {
            return NFSETransmitir.Servico.OutrasRetencoes;
        }

        private int GetCodigoMunicipioTomador()
        {
            return NFSETransmitir.Tomador.Endereco.CodigoMunicipio;
        }

        private int GetCepTomador()
        {
            // Convert.ToInt32 gives 0 for a null CEP and throws FormatException for a formatted
            // value such as "92000-000". Leading zeros are lost, e.g. "01234567" becomes 1234567.
            return Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP);
        }

        private int GetQuantidadeRps()
        {
            return NFSETransmitir.Servico.Quantidade;
        }

        private int GetCodigoMunicipioServico()
        {
            // For tax outside the municipality, the service municipality is the taker's. For tax
            // in the municipality, it is the provider's. Any other nature uses the code set on the
            // service.
            if (NFSETransmitir.NaturezaOperacao == NaturezaOperacao.TributacaoForaMunicipio)
            {
                return GetCodigoMunicipioTomador();
            }
            else if (NFSETransmitir.NaturezaOperacao == NaturezaOperacao.TributacaoNoMunicipio)
            {
                return GetCodigoMunicipioPrestador();
            }

            return NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico;
        }

        private int GetCodigoMunicipioPrestador()
        {
            return NFSETransmitir.Prestador.CodigoMunicipio;
        }

        private int GetCodigoCnae()
        {
            return NFSETransmitir.Servico.CodigoCnae;
        }

        private sbyte IsOptanteSimplesNacional()
        {
            return (sbyte)NFSETransmitir.OptanteSimplesNacional;
        }

        private sbyte GetNaturezaOperacao()
        {
            // Maps the six known natures to the codes 1 to 6 that the service expects. Any other
            // value falls through and is sent as the enum's own underlying number.
            switch (NFSETransmitir.NaturezaOperacao)
            {             
                case NaturezaOperacao.TributacaoNoMunicipio:
                    return (sbyte)1;
                case NaturezaOperacao.TributacaoForaMunicipio:
                    return (sbyte)2;
                case NaturezaOperacao.Isencao:
                    return (sbyte)3;
                case NaturezaOperacao.Imune:
                    return (sbyte)4;
                case NaturezaOperacao.SuspensaoJudicial:
                    return (sbyte)5;
                case NaturezaOperacao.SuspensaoAdministrativa:
                    return (sbyte)6;
            }
            return (sbyte)NFSETransmitir.NaturezaOperacao;
                         
        }

        private sbyte GetStatus()
        {
            return (sbyte)NFSETransmitir.Status;
        }
        
        private sbyte GetRegimeRegimeEspecialTributacao()
        {
            return (sbyte)NFSETransmitir.RegimeEspecialTributacao;
        }

        private sbyte IssRetido()
        {
            return (sbyte)NFSETransmitir.Servico.IssRetido;
        }

        private sbyte GetIncentivadorCultural()
        {
            return (sbyte)NFSETransmitir.IncentivadorCultural;
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            // After this line the value is a string with the XML declaration removed, so
            // ToXDocument and the Contains checks below all work on the same text.
            webMethodReturn =
                webMethodReturn.ToString().Replace( @"<?xml version=""1.0"" encoding=""utf-8""?>", "");

            if (webMethodReturn is Dictionary<string, string>)
                return webMethodReturn as Dictionary<string, string>;
            var erros = new Dictionary<string, string>();
            // Collects every MensagemRetorno element in the reply. An empty set gives an empty
            // dictionary, which the caller reads as no errors.
            var values = webMethodReturn.ToXDocument().Root.XPathSelectElements(@"MensagemRetorno".ToXPathElement(true));

            if(webMethodReturn.ToString().Contains("ConsultarLoteRpsResposta"))
            {
                // Messages with a repeated error code are joined under the same key.
                foreach (XElement xElement in values)
                {
                    var codigo = xElement.GetNodeValue(@"Codigo".ToXPathElement(false));
                    // Each message is joined to its correction with no separator. If a code
                    // repeats, e.g. two E10 entries, the text is joined under one key, separated
                    // by a line break.
                    erros[codigo] = (erros.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" : "") +
                              xElement.GetNodeValue(@"Mensagem".ToXPathElement(false)) +
                              xElement.GetNodeValue(@"Correcao".ToXPathElement(false));
                }
            }
            else if (webMethodReturn.ToString().Contains("CancelarNfseResposta"))
            {
                foreach (XElement xElement in values)
                {
                    var codigo = xElement.GetNodeValue(@"Codigo".ToXPathElement(false));
                    // For cancellation, code E79 keeps its message plus a hint to use the status
                    // query. Every other code keeps only the correction text, not the message.
                    erros[codigo] = (erros.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" : "") +
                       (xElement.GetNodeValue(@"Codigo".ToXPathElement(false))=="E79"?xElement.GetNodeValue(@"Mensagem".ToXPathElement(false))+ ".\r\nUtilize a Consulta Status NFS-e!":
                       xElement.GetNodeValue(@"Correcao".ToXPathElement(false)));
                }
                // A cancellation with no errors whose reply holds the cancellation data overwrites
                // Xml with the reply, so GetNFSERetorno returns that reply as the result XML.
                if (erros.Count == 0)
                    if (webMethodReturn.ToString().Contains("InfPedidoCancelamento"))
                        Xml = webMethodReturn.ToString();
            }
            else
            {
                foreach (XElement xElement in values)
                {
                    var codigo = xElement.GetNodeValue(@"Codigo".ToXPathElement(false));
                    // For sending and other replies, the correction is added through the formatter
                    // passed to GetNodeValue, which puts it on its own line with a "Correção:"
                    // label.
                    erros[codigo] = (erros.TryGetValue(codigo, out var anterior) ? anterior + "\r\n" : "") +
                              xElement.GetNodeValue(@"Mensagem".ToXPathElement(false)) +
                              xElement.GetNodeValue(@"Correcao".ToXPathElement(false),
                                                    value => string.Format("\r\nCorreção: {0}", value));
                }
            }

            return erros;
        }

        private tcContato GetContatoTomador()
        {
            return new tcContato()
            {
                Email = GetEmailTomador(),
                Telefone = GetTelefoneTomador()
            };
        }

        private tcIdentificacaoRps GetIdentificacaoRps()
        {
            return new tcIdentificacaoRps
            {
                Numero = GetNumeroLote(),
                Serie = GetSerie(),
                Tipo = 1
            };
        }

        private tcIdentificacaoTomador GetIdentificacaoTomador()
        {
            var itensChoiceType = new tcIdentificacaoTomador
                {
                    CpfCnpj = GetCpfCnpjTomador()
                };

            // The taker's municipal registration is sent only when the taker is in the same
            // municipality as the provider.
            if (GetCodigoMunicipioPrestador() == GetCodigoMunicipioTomador())
            {
                itensChoiceType.InscricaoMunicipal = GetInscricaoMunicipalTomador();
            }
            return itensChoiceType;
        }

        private tcCpfCnpj GetCpfCnpjTomador()
        {
            // A document longer than 11 characters is tagged as CNPJ and any other as CPF, e.g. 14
            // digits give Cnpj and 11 give Cpf. A null CPFCNPJ throws on Length.
            return new tcCpfCnpj()
                {
                    Item = NFSETransmitir.Tomador.CPFCNPJ,
                    ItemElementName =
                        NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? ItemChoiceType.Cnpj : ItemChoiceType.Cpf
                };
        }

        private tcEndereco GetEnderecoTomador()
        {
            return new tcEndereco()
                {
                    Bairro = GetBairroTomador(),
                    Cep = GetCepTomador(),
                    CodigoMunicipio = GetCodigoMunicipioTomador(),
                    Complemento = GetComplementoEnderecoTomador(),
                    Uf = GetEstadoTomador(),
                    Endereco = GetLogradouroTomador(),
                    Numero = GetNumeroEnderecoTomador()
                };
        }

        private DateTime GetDataEmissao()
        {
            return NFSETransmitir.DataEmissao;
        }

        private tcIdentificacaoPrestador GetPrestador()
        {
            return new tcIdentificacaoPrestador()
                {
                    Cnpj = GetCpfCnpjPrestador(),
                    InscricaoMunicipal = GetInscricaoMunicipalPrestador()
                };
        }

        private tcDadosTomador GetTomador()
        {
            return new tcDadosTomador()
                {
                    Contato = GetContatoTomador(),
                    Endereco = GetEnderecoTomador(),
                    IdentificacaoTomador = GetIdentificacaoTomador(),
                    RazaoSocial = GetRazaoSocialTomador()
                };
        }

        private tcLoteRps GetLoteRps()
        {
            return new tcLoteRps()
            {
                id = "Lote" + GetNumeroLote(),
                Cnpj = GetCpfCnpjPrestador(),
                InscricaoMunicipal = GetInscricaoMunicipalPrestador(),
                ListaRps = GetRps(),
                NumeroLote = GetNumeroLote(),
                QuantidadeRps = GetQuantidadeRps()
            };
        }

        private tcRps[] GetRps()
        {
            // Each batch holds exactly one RPS, built from the single NFSETransmitir.
            var rpsArray = new[]
                    {
                        new tcRps()
                            {
                                InfRps = GetInformacoesRps()
                            }
                    };

            return rpsArray;
        }

        private tcInfRps GetInformacoesRps()
        {
            // Every value is read from NFSETransmitir when this runs, so NFSETransmitir must be
            // fully filled before GetXmlRpsEnvio is called.
            return new tcInfRps()
                       {
                           id = GetIdRps(),
                           DataEmissao = GetDataEmissao(),
                           IdentificacaoRps = GetIdentificacaoRps(),
                           NaturezaOperacao = GetNaturezaOperacao(),
                           OptanteSimplesNacional = IsOptanteSimplesNacional(),
                           Servico = GetServico(),
                           Prestador = GetPrestador(),
                           Tomador = GetTomador(),
                           RegimeEspecialTributacao = GetRegimeRegimeEspecialTributacao(),
                           Status = GetStatus(),
                           IncentivadorCultural=GetIncentivadorCultural()
                       };
        }

        private tcDadosServico GetServico()
        {
            return new tcDadosServico()
                {
                    CodigoMunicipio = GetCodigoMunicipioServico(),
                    Discriminacao = GetDiscriminacaoServico(),
                    ItemListaServico = GetItemListaServico(),
                    Valores = GetValoresServico()
                };
        }

        private tcValores GetValoresServico()
        {
            // The Specified flags make the serializer write those optional elements even when the
            // value is zero. Both discount flags are set without assigning any discount, so
            // whatever default those properties hold is written.
            return new tcValores()
            {
                Aliquota = GetAliquota(),
                BaseCalculo = GetBaseCalculo(),
                IssRetido = IssRetido(),
                ValorIssRetido = GetValorIssRetido(),
                OutrasRetencoes = GetOutrasRetencoes(),
                ValorCofins = GetValorCofins(),
                ValorCsll = GetValorCsll(),
                ValorDeducoes = GetValorDeducao(),
                ValorDeducoesSpecified = true,
                ValorPis = GetValorPis(),
                ValorPisSpecified = true,
                ValorServicos = GetValorServico(),
                ValorLiquidoNfse = GetValorLiquido(),
                ValorIss = GetValorIss(),
                ValorIr = GetValorIr(),
                ValorInss = GetValorInss(),
                ValorInssSpecified = true,
                OutrasRetencoesSpecified = true,
                DescontoIncondicionadoSpecified = true,
                DescontoCondicionadoSpecified = true
            };
        }

        private IWebService GetWebServiceConsultarLote()
        {
            // GetWsdlConsultarLote runs before the service is built, so ServiceName already points
            // at the batch query.
            return new SoapWebService(GetWsdlConsultarLote() , Certificado);
        }

        private IWebService GetWebServiceCancelar()
        {
            // GetWsdlCancelar sets the same ServiceName again; either way it is in place before
            // the SoapWebService is created.
            ServiceName = "CancelarNfse";
            return new SoapWebService(GetWsdlCancelar(), Certificado);
        }

        private string GetValorTag(string xml, string name)
        {
            if (xml != null)
            {
                if (!String.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
                {
                    // Returns the text between the first opening tag and the first closing tag.
                    // For example, "<a><Protocolo>123</Protocolo></a>" is cut to
                    // "<Protocolo>123</Protocolo></a>", then to "<Protocolo>123", and the opening
                    // tag is removed to leave "123". A missing closing tag makes Remove throw
                    // ArgumentOutOfRangeException.
                    string _xml = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    _xml = _xml.Remove(_xml.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");
                    return _xml;
                }
            }

            return String.Empty;
        }

        public override NFSERetorno Consultar(NFSEConsultar dados)
        {
            // Builds the query parameters first, which fills NFSETransmitir, then calls Execute on
            // the query endpoint and turns the raw reply into the result.
            return  GetNFSERetorno(
                GetWebServiceConsultarLote().ExecuteMethod<object>(ConsultarWebServiceMethodName, GetWebMethodParamsConsultar(dados)));
        }

        public override NFSERetorno Cancelar(NFSECancelar dados)
        {
            
            // The signed cancellation request goes to the cancellation endpoint. The reply is
            // parsed by GetNFSERetorno, whose cancellation branch may replace Xml.
            return GetNFSERetorno(
                            GetWebServiceCancelar().ExecuteMethod<object>(CancelarWebServiceMethodName, GetWebMethodParamsCancelar(dados)));
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Xml is the signed document that was sent, or the successful cancellation reply.
                // It is returned unless it is empty or the operation is a query, and in those
                // cases the raw reply is used. XmlConsulta always holds the raw reply.
                return new NFSERetorno
                    {
                        Mensagens = GetMensagensRetorno(webMethodReturn),
                        Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                        Xml =
                             !string.IsNullOrEmpty(Xml) && CurrentOperation != Operation.Consultar
                                 ? Xml
                                 : webMethodReturn.ToString(),
                        XmlConsulta = webMethodReturn.ToString()
                    };
            }
            catch
            {
            }

            // This is reached when parsing the reply throws, e.g. for a non-XML reply. It returns
            // no messages and puts the stored Xml and the raw reply together in one string.
            return new NFSERetorno
            {
                Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                Xml = Xml + " - " + webMethodReturn.ToString()
            };
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // A transmission only queues the batch. When a protocol comes back, the batch is
            // queried at once and the query reply is returned in place of the send reply. Without
            // a protocol, the send reply is passed on unchanged.
            var protocolo = GetProtocolo(webMethodReturn);
            if (!String.IsNullOrEmpty(protocolo)) {
                return GetWebServiceConsultarLote().ExecuteMethod<object>(ConsultarWebServiceMethodName, new object[] { GetXmlConsulta(protocolo) });
            }
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[]{GetXmlCancelar(dados)};
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // The query path may run without a prior transmission. NFSETransmitir is created so
            // the protocol can be stored and so GetPrestador has a provider to read.
            if(NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;

            return new object[]{ GetXmlConsulta(NFSETransmitir.Protocolo)};
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Building the parameters signs the batch and sets the Xml field as a side effect.
            return new object[] {GetXmlRpsEnvio()};
        }

        protected override string GetWsdl()
        {
            // The main getter sets ServiceName for batch reception, and GetWebService relies on
            // this before it creates the SOAP client.
            ServiceName = @"RecepcionarLoteRPS";
            return Ambiente == Ambiente.Producao ? 
                @"https://e-nfs.com.br/e-nfs_canoas/servlet/arecepcionarloterps?wsdl" : 
                @"http://homologa.e-nfs.com.br/canoas/servlet/arecepcionarloterps?wsdl";
        }

        protected override void InitializeParameters()
        {
            // All three operations call the same web method name. The endpoint and the envelope
            // element from tratarXmlAbaco are what choose the operation.
            TrasmitirWebServiceMethodName = "Execute";
            CancelarWebServiceMethodName = "Execute";
            ConsultarWebServiceMethodName = "Execute";
        }

        protected override IWebService GetWebService()
        {
            // Like the other service getters, this calls the WSDL getter first, so ServiceName is
            // set before the client is created.
            return new SoapWebService(GetWsdl(), Certificado);
        }
    }
}
