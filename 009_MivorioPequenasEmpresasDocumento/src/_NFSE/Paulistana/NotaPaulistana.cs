/*
 * Builds, signs and reads back the XML messages for the São Paulo service: sending a batch of one
 * RPS, cancelling a note and querying a batch. For each outgoing message a typed request object is
 * filled from NFSETransmitir or the cancel and query data, serialized, has its signature
 * placeholder text replaced with signed field data where needed, and then gets an XML signature
 * inserted before the closing root tag. Each web method receives the schema version followed by
 * that signed XML string. After a send, GetReturnTrasmitir can chain into a batch query, and
 * GetNFSERetorno turns whatever came back into an NFSERetorno, falling back to the raw text if
 * parsing fails.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Interfaces;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Schema;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana
{
    internal sealed class NotaPaulistana : NotaEletronicaServico
    {
        /// <summary>
        /// Fixed two-byte array assigned to every Assinatura and AssinaturaCancelamento field, so
        /// the serialized XML carries a known text that the Replace calls later swap for real
        /// signature data.
        /// </summary>
        private readonly byte[] defaultSignature;
        /// <summary>
        /// Sent both as the Versao element of each header and as the first argument of every web
        /// method call.
        /// </summary>
        private readonly int schemaVersion = 1;

        public NotaPaulistana(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
            defaultSignature = new byte[2] { 1, 2 };
        }

        /// <summary>
        /// Assinar e converter o XML do PedidoEnvioLoteRPS para string
        /// </summary>
        private string GetPedidoEnvioLoteRPS()
        {
            var item = new PedidoEnvioLoteRPS
            {
                Cabecalho = GetPedidoEnvioLoteRPSCabecalho(),
                RPS = GetRPS()
            };

            SetSpecifiedProperty(item);

            Xml = XmlUtils.Serializar(item);
            // Every occurrence of the literal text is replaced, so the RPS signature data lands in
            // the Assinatura element. This runs before SignXml so the XML signature is computed
            // over the final content; signing first would leave the signature covering stale text.
            Xml = Xml.Replace("AQI=", XmlUtils.GetSignData(GetAssinatura(), Certificado));

            Xml = SignXml(Xml);

            return Xml;
        }

        private string[] GetPaulistanaSchemasResources()
        {
            return new string[]
                       {
                           Properties.Resources.Paulistana_PedidoEnvioLoteRPS_v01,
                           Properties.Resources.Paulistana_PedidoConsultaLote_v01,
                           Properties.Resources.Paulistana_PedidoCancelamentoNFe_v01,
                           Properties.Resources.Paulistana_TiposNFe_v01,
                           Properties.Resources.Paulistana_xmldsig_core_schema_v01
                       };
        }

        /// <summary>
        /// Inclui as tags de assinatura no XML informado.
        /// </summary>
        /// <param name="xml">XML transmitido</param>
        /// <returns>XML assinado</returns>
        private string SignXml(string xml)
        {
            // The document is parsed only to learn the root element name and to compute the
            // signature; the insertion itself is a plain string replace on the original text.
            var doc = XmlUtils.GetXmlDocument(xml);
            var key = doc.DocumentElement.Name;

            var assinatura = XmlUtils.GetSignature(doc, string.Empty, Certificado);

            // Appends the signature as the last child of the root. Replace hits every matching
            // closing tag, which is only the root as long as no inner element shares its name.
            xml = xml.Replace("</" + key + ">", assinatura + "</" + key + ">");

            return xml;
        }

        /// <summary>
        /// Cálculo dos dados de assinatura referente ao item 4.6.1 do manual de envio. 
        /// </summary>
        private string GetAssinatura()
        {
            // Concatenates fixed-width fields whose order and widths the signed string depends on.
            // Worked example: Serie "A" becomes "A    " (five chars, space padded on the right),
            // Numero "1" becomes "000000000001", and a tomador CPFCNPJ of 11 characters gives type
            // "1" followed by "000" plus the 11 digits to fill 14. The ISS flag is "S" only when
            // ValorIssRetido is above zero, and the status slot is always the text of
            // tpStatusNFe.N.
            return string.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}{9}{10}{11}",
                NFSETransmitir.Prestador.IM.GetNumber().PadLeft(8, '0'),
                NFSETransmitir.Serie.PadRight(5),
                NFSETransmitir.Numero.PadLeft(12, '0'),
                NFSETransmitir.DataEmissao.ToString("yyyyMMdd"),
                GetTributacaoRps(),
                tpStatusNFe.N.ToString(),
                NFSETransmitir.Servico.ValorIssRetido > 0 ? "S" : "N",
                NFSETransmitir.Servico.ValorServico.ToString("N").GetNumber().PadLeft(15, '0'),
                NFSETransmitir.Servico.ValorDeducoes.ToString("N").GetNumber().PadLeft(15, '0'),
                NFSETransmitir.Servico.CodigoTributacaoMunicipio.GetNumber().PadLeft(5, '0'),
                NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? "2" : "1",
                NFSETransmitir.Tomador.CPFCNPJ.PadLeft(14, '0'));
        }

        /// <summary>
        /// Gera e assina o arquivo de cancelamento da NFSe
        /// </summary>
        /// <param name="dados"></param>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelar = new PedidoCancelamentoNFe()
            {
                Cabecalho = GetCabecalhoPedidoCancelamento(dados),
                Detalhe = GetDetalhePedidoCancelamento(dados)
            };

            var xml = XmlUtils.Serializar(cancelar);
            // Same placeholder swap as the send path, but fed the cancellation string, and again
            // done before SignXml so the XML signature covers it.
            xml = xml.Replace("AQI=", XmlUtils.GetSignData(GetAssinaturaCancelamento(dados), Certificado));
            xml = SignXml(xml);

            return xml;
        }

        /// <summary>
        /// Gera o XML referente a consulta em lote RPS / NFSe. do item 4.7.2 do manual de envio.
        /// </summary>
        /// <param name="numeroLote">numero do lote.</param>
        /// <param name="cpfCnpj">cnpj/cpf de quem esta realizando a consulta.</param>
        private string GetConsultarLoteRpsEnvio(long numeroLote, string cpfCnpj)
        {
            // Lets a query run without a prior send; the protocol is stored here so GetProtocolo
            // can later return it without parsing the response.
            if (NFSETransmitir == null)
                NFSETransmitir = new NFSETransmitir();
            NFSETransmitir.Protocolo = numeroLote.ToString();
            var consulta = new PedidoConsultaLote()
            {
                Cabecalho = new PedidoConsultaLoteCabecalho()
                {
                    CPFCNPJRemetente = GetCpfCnpjRemetente(cpfCnpj),
                    NumeroLote = numeroLote,
                    Versao = this.schemaVersion
                }
            };

            // No placeholder replacement is done here because the query header has no Assinatura
            // field; only the XML signature is added.
            return SignXml(XmlUtils.Serializar(consulta));
        }

        private string GetProtocolo(object webMethodReturn)
        {
            // Prefers the protocol already held in NFSETransmitir. Otherwise it takes the first
            // NumeroLote element from the response, and returns an empty string when neither
            // exists.
            string protocolo = string.Empty;

            if (!string.IsNullOrEmpty(NFSETransmitir?.Protocolo))
                protocolo = NFSETransmitir.Protocolo;
            else if (webMethodReturn.ToString().Contains("NumeroLote"))
                if (!string.IsNullOrEmpty(XDocumentUtils.ToXDocument(webMethodReturn).Descendants("NumeroLote").First().Value))
                    protocolo = XDocumentUtils.ToXDocument(webMethodReturn).Descendants("NumeroLote").First().Value;
            return protocolo;

        }
        #region Métodos Privados

        private string GetAssinaturaCancelamento(NFSECancelar dados)
        {
            // Cancellation signature data is IM padded to 8 followed by Numero padded to 12, e.g.
            // "123" and "45" give "00000123000000000045" (20 chars). Unlike GetAssinatura, IM is
            // used as given, without GetNumber.
            return string.Format("{0}{1}",
                dados.Prestador.IM.PadLeft(8, '0'),
                dados.Numero.PadLeft(12, '0'));
        }

        private tpTributacaoNFe GetTributacaoRps()
        {
            // Maps NaturezaOperacao to the one-letter tributação code; any value not listed,
            // including unmapped ones, falls back to T.
            switch (NFSETransmitir.NaturezaOperacao)
            {
                case NaturezaOperacao.TributacaoNoMunicipio:
                    return tpTributacaoNFe.T;

                case NaturezaOperacao.TributacaoForaMunicipio:
                    return tpTributacaoNFe.F;

                case NaturezaOperacao.Isencao:
                    return tpTributacaoNFe.I;

                case NaturezaOperacao.SuspensaoJudicial:
                    return tpTributacaoNFe.J;

                default:
                    return tpTributacaoNFe.T;
            }
        }

        private PedidoCancelamentoNFeDetalhe[] GetDetalhePedidoCancelamento(NFSECancelar dados)
        {
            return new PedidoCancelamentoNFeDetalhe[]{ new PedidoCancelamentoNFeDetalhe
            {
                // The note key is built from IM and Numero converted to integers, matching the two
                // values padded in GetAssinaturaCancelamento.
                ChaveNFe = new tpChaveNFe()
                {
                    InscricaoPrestador = dados.Prestador.IM.GetInteger(),
                    NumeroNFe = dados.Numero.GetInteger()
                },
                AssinaturaCancelamento = defaultSignature
            }};
        }

        private PedidoCancelamentoNFeCabecalho GetCabecalhoPedidoCancelamento(NFSECancelar dados)
        {
            return new PedidoCancelamentoNFeCabecalho()
            {
                CPFCNPJRemetente = new tpCPFCNPJ()
                {
                    Item = dados.Prestador.CPFCNPJ,
                    ItemElementName = dados.Prestador.CPFCNPJ.Length > 11
                                          ? ItemChoiceType.CNPJ
                                          : ItemChoiceType.CPF,
                },
                transacao = true,
                Versao = this.schemaVersion
            };
        }

        /// <summary>
        /// Gera o Cabecalho do PedidoEnvioLoteRPS
        /// </summary>
        private PedidoEnvioLoteRPSCabecalho GetPedidoEnvioLoteRPSCabecalho()
        {
            // The batch always holds exactly one RPS (see GetRPS), so the start and end dates are
            // the same emission date and the totals are that single service's values.
            return new PedidoEnvioLoteRPSCabecalho()
            {
                CPFCNPJRemetente = GetCpfCnpjRemetente(NFSETransmitir.Prestador.CPFCNPJ),
                transacao = true,
                dtInicio = NFSETransmitir.DataEmissao,
                dtFim = NFSETransmitir.DataEmissao,
                QtdRPS = 1,
                ValorTotalServicos = NFSETransmitir.Servico.ValorServico,
                ValorTotalDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                Versao = this.schemaVersion
            };
        }

        /// <summary>
        /// Gera o CPF ou CNPJ referente ao remetente.
        /// </summary>
        /// <param name="cpfCnpj">CPF/CNPJ do remetente.</param>
        private tpCPFCNPJ GetCpfCnpjRemetente(string cpfCnpj)
        {
            return new tpCPFCNPJ()
            {
                Item = cpfCnpj,
                ItemElementName = cpfCnpj.Length > 11
                                                      ? ItemChoiceType.CNPJ
                                                      : ItemChoiceType.CPF
            };
        }

        /// <summary>
        /// Gera o RPS
        /// </summary>
        private tpRPS[] GetRPS()
        {
            return new tpRPS[] { GetTpRps() };
        }

        /// <summary>
        /// Gera o tipo TpRPS
        /// </summary>
        private tpRPS GetTpRps()
        {
            // Assinatura starts as the placeholder bytes and is only given real content by the
            // text replacement in GetPedidoEnvioLoteRPS. StatusRPS is N only for Status.Normal;
            // any other status maps to C.
            var rps = new tpRPS
            {
                ChaveRPS = GetChaveRps(),
                Assinatura = this.defaultSignature,
                TipoRPS = tpTipoRPS.RPS,
                DataEmissao = NFSETransmitir.DataEmissao,
                StatusRPS = NFSETransmitir.Status == Status.Normal
                                ? tpStatusNFe.N
                                : tpStatusNFe.C,
                TributacaoRPS = GetTributacaoRps(),
                ValorServicos = NFSETransmitir.Servico.ValorServico,
                ValorDeducoes = NFSETransmitir.Servico.ValorDeducoes,
                ValorPIS = NFSETransmitir.Servico.ValorPis,       
                ValorCOFINS = NFSETransmitir.Servico.ValorCofins, 
                ValorINSS = NFSETransmitir.Servico.ValorInss,     
                ValorIR = NFSETransmitir.Servico.ValorIr,         
                ValorCSLL = NFSETransmitir.Servico.ValorCsll,
                CodigoServico = NFSETransmitir.Servico.CodigoTributacaoMunicipio.GetNumber().GetInteger(),
                AliquotaServicos = NFSETransmitir.Servico.Aliquota,
                ISSRetido = NFSETransmitir.Servico.IssRetido == Confirmacao.Sim,
                CPFCNPJTomador = GetCpfCnpjTomador(),
                RazaoSocialTomador = NFSETransmitir.Tomador.RazaoSocial,
                EnderecoTomador = GetEnderecoTomador(), 
                Discriminacao = NFSETransmitir.Servico.Discriminacao
            };

            // State registration is only emitted when present, leaving the field unset otherwise.
            if (!string.IsNullOrEmpty(NFSETransmitir.Tomador.IE))
                rps.InscricaoEstadualTomador = NFSETransmitir.Tomador.IE.GetInteger();
            if (!string.IsNullOrEmpty(NFSETransmitir.Tomador.IM))
                if(this.NFSETransmitir.Tomador.Endereco.CodigoMunicipio == 3550308)
                    rps.InscricaoMunicipalTomador = NFSETransmitir.Tomador.IM.GetInteger();
            return rps;
        }

        /// <summary>
        /// Endereço do Tomador.
        /// </summary>
        private tpEndereco GetEnderecoTomador()
        {
            return new tpEndereco()
            {
                TipoLogradouro = "Rua",
                Logradouro = NFSETransmitir.Tomador.Endereco.Logradouro,
                NumeroEndereco = NFSETransmitir.Tomador.Endereco.Numero,
                ComplementoEndereco = NFSETransmitir.Tomador.Endereco.Complemento,
                Bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                Cidade = NFSETransmitir.Tomador.Endereco.CodigoMunicipio,
                UF = NFSETransmitir.Tomador.Endereco.UF,
                CEP = Convert.ToInt32(NFSETransmitir.Tomador.Endereco.CEP)
            };
        }

        /// <summary>
        /// Gera o CPF/CNPJ do tomador.
        /// </summary>
        private tpCPFCNPJ GetCpfCnpjTomador()
        {
            return new tpCPFCNPJ()
            {
                Item = NFSETransmitir.Tomador.CPFCNPJ,
                ItemElementName = NFSETransmitir.Tomador.CPFCNPJ.Length > 11
                                                      ? ItemChoiceType.CNPJ
                                                      : ItemChoiceType.CPF
            };
        }

        /// <summary>
        /// Gera o ChaveRps
        /// </summary>
        private tpChaveRPS GetChaveRps()
        {
            // These key values must agree with the IM, Serie and Numero padded into GetAssinatura,
            // since both describe the same RPS.
            return new tpChaveRPS
            {
                NumeroRPS = NFSETransmitir.Numero.GetLong(),  
                SerieRPS = NFSETransmitir.Serie,
                InscricaoPrestador = NFSETransmitir.Prestador.IM.GetInteger()
            };
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = new Dictionary<string, string>();

            // The parse result is discarded; it serves to throw on a non-XML response, which
            // GetNFSERetorno catches.
            XDocument.Parse(webMethodReturn.ToString());

            // Overwrites the shared Xml field with the response text, which affects what
            // GetNFSERetorno reports as Xml.
            Xml = webMethodReturn.ToString();

            // Returns an empty dictionary; no messages are extracted from the response.
            return mensagens;
        }

        #endregion

        protected override void InitializeParameters()
        {
            this.ServiceName = "LoteNFe";
            // Production uses EnvioLoteRPS, and every other Ambiente uses the test method, which
            // validates without issuing a note.
            this.TrasmitirWebServiceMethodName = this.Ambiente == Ambiente.Producao ? "EnvioLoteRPS" : "TesteEnvioLoteRPS" ;  
            this.CancelarWebServiceMethodName = "CancelamentoNFe";
            this.ConsultarWebServiceMethodName = "ConsultaLote";
        }

        protected override string GetWsdl()
        {
            return "https://nfe.prefeitura.sp.gov.br/ws/lotenfe.asmx?WSDL";
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // Follows up with a ConsultaLote call when the response is null, or when it
            // deserializes with Sucesso true and a protocol is already stored; otherwise the send
            // response is returned unchanged.
            if (webMethodReturn == null || (XmlUtils.Deserializar<RetornoEnvioLoteRPS>(webMethodReturn.ToString()).Cabecalho.Sucesso && NFSETransmitir.Protocolo != null))
                return this.GetWebService().ExecuteMethod<object>("ConsultaLote", new object[] { this.schemaVersion, this.GetConsultarLoteRpsEnvio(NFSETransmitir.Protocolo.GetInteger(), NFSETransmitir.Prestador.CPFCNPJ) });
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {

            // Building the parameters is what creates and signs the send XML and stores it in the
            // Xml field.
            return new object[] { schemaVersion, GetPedidoEnvioLoteRPS() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { schemaVersion, this.GetXmlCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            return new object[] { schemaVersion, 
                GetConsultarLoteRpsEnvio(dados.Protocolo.GetInteger(), dados.Prestador.CPFCNPJ) };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Initializers run in order, so GetMensagensRetorno replaces Xml with the response
                // text before the Xml member is evaluated; by then the field already holds that
                // response.
                return new NFSERetorno()
                    {
                        Mensagens = this.GetMensagensRetorno(webMethodReturn),
                        Protocolo = GetProtocolo(webMethodReturn),
                        Xml = string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar ? webMethodReturn.ToString() : Xml,
                        XmlConsulta = webMethodReturn.ToString()
                    };
            }
            catch
            {
                // Any failure, such as a non-XML response or a missing element, produces a result
                // carrying only the raw response text.
                return new NFSERetorno() { Xml = webMethodReturn.ToString() };
            }
        }
    }
}
