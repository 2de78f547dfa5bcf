/*
 * Builds IPM NFS-e requests from the shared NFSETransmitir state, sends them through IPMWebService
 * together with the login, password, city code and CPFCNPJ, and turns the text reply into messages
 * and a protocol. Transmission fills a ListaNfse from the invoice, provider, taker and item
 * builders, serializes it with the embedded schema, and trims it so only the nfse element is sent.
 * Cancel and query requests are built by string concatenation instead. When the provider's
 * CodigoMunicipio is in GetCodRaisMunicipios, the outgoing XML is signed with the certificate
 * given to the constructor. The three parameter builders share one five-slot order, which
 * IPMWebService reads by index.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Extensions;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM
{
    internal sealed class NotaIPM : NotaEletronicaServico
    {
        #region Construtor
        public NotaIPM(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) { }
        #endregion
        #region Estático
        #region Métodos estáticos
        /// <summary>
        /// The result is stored in Xml as well as returned, so GetNFSERetorno can report the sent
        /// XML when the reply carries error messages.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            ListaNfse doc = new ListaNfse { nfse = new ListaNfseNfse { id = "nota", nf = GetListaNfseNf(), prestador = GetListaNfsePrestador(), tomador = GetListaNfseTomador(), itens = GetListaNfseNfseLista() } };
            Xml = GetXml(doc, GetSchemas());
            // Drops the closing root tag and then everything before the first "<nfse", leaving the
            // nfse element as the whole document; the Substring step depends on the serialized
            // text containing "<nfse".
            Xml = Xml.Replace("</ListaNfse>", "");
            Xml = Xml.Substring(Xml.IndexOf("<nfse"));
            // Only providers whose CodigoMunicipio is listed get the XML replaced by
            // UtilSignature's signed output; any other provider sends it unsigned.
            if (GetCodRaisMunicipios().Contains(NFSETransmitir.Prestador.CodigoMunicipio.ToString()))
            {
                Xml = UtilSignature.GetSignature(XmlUtils.GetXmlDocument(Xml), "", Certificado);
            }
            return Xml;
        }
        /// <summary>
        /// Provider municipality codes whose requests are signed, compared as strings with
        /// CodigoMunicipio; both transmission and cancellation check this list.
        /// </summary>
        private List<string> GetCodRaisMunicipios()
        {
            return new List<string> { "4214805", "4215000" };
        }
        /// <summary>
        /// numero is sent empty and the discount is fixed at zero, while valor_total and valor_rps
        /// both take ValorServico. FormatDecimal rounds to even, so 12.345 becomes 12.34 and 12.355
        /// becomes 12.36.
        /// </summary>
        public ListaNfseNfseNF GetListaNfseNf()
        {
            return new ListaNfseNfseNF
            {
                numero = "",
                valor_total = NFSETransmitir.Servico.ValorServico.FormatDecimal(),
                valor_desconto = 0.ToDecimal().FormatDecimal(),
                valor_ir = NFSETransmitir.Servico.ValorIr.FormatDecimal(),
                valor_inss = NFSETransmitir.Servico.ValorInss.FormatDecimal(),
                valor_contribuicao_social = NFSETransmitir.Servico.ValorCsll.FormatDecimal(),
                valor_rps = NFSETransmitir.Servico.ValorServico.FormatDecimal(),
                valor_pis = NFSETransmitir.Servico.ValorPis.FormatDecimal(),
                valor_cofins = NFSETransmitir.Servico.ValorCofins.FormatDecimal(),
                observacao = NFSETransmitir.Observacao
            };
        }
        /// <summary>
        /// The provider's city is sent as CodigoSiafi, not CodigoMunicipio.
        /// </summary>
        public ListaNfseNfsePrestador GetListaNfsePrestador()
        {
            return new ListaNfseNfsePrestador
            {
                cpfcnpj = NFSETransmitir.Prestador.CPFCNPJ,
                cidade = NFSETransmitir.Prestador.CodigoSiafi.ToString()

            };
        }
        public ListaNfseNfseTomador GetListaNfseTomador()
        {
            // tipo comes from the document length: 11 characters give F, 14 give J, and any other
            // length gives E. RazaoSocial fills both name fields, and the DDD fields stay empty,
            // so the whole number goes into fone_comercial.
            return new ListaNfseNfseTomador
            {
                tipo = NFSETransmitir.Tomador.CPFCNPJ.Length == 11 ? "F" : NFSETransmitir.Tomador.CPFCNPJ.Length == 14 ? "J" : "E",
                cpfcnpj = NFSETransmitir.Tomador.CPFCNPJ,
                ie = NFSETransmitir.Tomador.IE,
                nome_razao_social = NFSETransmitir.Tomador.RazaoSocial,
                sobrenome_nome_fantasia = NFSETransmitir.Tomador.RazaoSocial,
                logradouro = NFSETransmitir.Tomador.Endereco.Logradouro,
                email = NFSETransmitir.Tomador.Email,
                numero_residencia = NFSETransmitir.Tomador.Endereco.Numero,
                complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                ponto_referencia = "",
                bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                cidade = NFSETransmitir.Tomador.Endereco.CodigoSiafi.ToString(),
                cep = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                ddd_fone_comercial = "",
                fone_comercial = NFSETransmitir.Tomador.Telefone,
                ddd_fone_residencial = "",
                fone_residencial = "",
                ddd_fax = "",
                fone_fax = ""
            };
        }
        public ListaNfseNfseLista[] GetListaNfseNfseLista()
        {
            // With no Servicos list, the array holds one item built from the single Servico.
            // Otherwise there is one item per entry, so three services give three items and an
            // empty list gives an empty array.
            var listaNfseNfseLista = new ListaNfseNfseLista[NFSETransmitir.Servicos == null ? 1 : NFSETransmitir.Servicos.Count];
            var i = 0;

            if (NFSETransmitir.Servicos == null)
            {
                listaNfseNfseLista[i] = GetItemServico(NFSETransmitir.Servico);
            }
            else
            {
                foreach (var Servico in NFSETransmitir.Servicos)
                {
                    listaNfseNfseLista[i] = GetItemServico(Servico);
                    i++;
                }
            }
            return listaNfseNfseLista;
        }
        /// <summary>
        /// Only the code, description, rate, quantity and unit value come from item. Tax situation,
        /// deductions and retained ISS always come from NFSETransmitir.Servico, so every item
        /// repeats those values.
        /// </summary>
        private ListaNfseNfseLista GetItemServico(Servico item)
        {
            var listaNfseNfseLista = new ListaNfseNfseLista
            {
                codigo_item_lista_servico = item.ItemListaServico.GetNumber(),
                descritivo = item.Discriminacao,
                aliquota_item_lista_servico = item.Aliquota.ToString(),
                situacao_tributaria = ((int)NFSETransmitir.Servico.TipoTributacao).ToString(),
                valor_tributavel = GetCodRaisValorTributavel().Contains(NFSETransmitir.Prestador.CodigoMunicipio.ToString()) ? item.ValorServico.FormatDecimal() : item.ValorLiquidoNfse.FormatDecimal(),
                valor_deducao = NFSETransmitir.Servico.ValorDeducoes.FormatDecimal(),
                valor_issrf = NFSETransmitir.Servico.ValorIssRetido.FormatDecimal(),
                unidade_quantidade = item.Quantidade.ToString(),
                unidade_valor_unitario = item.ValorServico.ToString(),
                unidade_codigo = "1"
            };

            // When the tax is due in the provider's municipality, the flag is 1 and the place of
            // service is the provider's CodigoSiafi. Otherwise the flag is 0 and the place is the
            // service's CodigoSiafi, falling back to the taker's address code when that is an
            // empty string.
            if (NFSETransmitir.NaturezaOperacao == NaturezaOperacao.TributacaoNoMunicipio)
            {
                listaNfseNfseLista.tributa_municipio_prestador = "1";
                listaNfseNfseLista.codigo_local_prestacao_servico = NFSETransmitir.Prestador.CodigoSiafi.ToString();
            }
            else
            {
                listaNfseNfseLista.tributa_municipio_prestador = "0";
                listaNfseNfseLista.codigo_local_prestacao_servico = NFSETransmitir.Servico.CodigoSiafi != "" ? NFSETransmitir.Servico.CodigoSiafi : NFSETransmitir.Tomador.Endereco.CodigoSiafi.ToString();
            }
            return listaNfseNfseLista;
        }
        /// <summary>
        /// Provider codes for which valor_tributavel is the gross service value; one of them is
        /// also in the signing list.
        /// </summary>
        private List<string> GetCodRaisValorTributavel()
        {
            return new List<string> { "4309605", "4215000" };
        }
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            // Cancellation sets situacao to C and puts the reason in observacao. Signing follows
            // the same municipality rule as transmission.
            var xml = "<nfse><nf><numero>" + dados.Numero + "</numero><situacao>C</situacao><observacao>" + dados.MotivoCancelamento + "</observacao></nf><prestador><cpfcnpj>" + dados.Prestador.CPFCNPJ + "</cpfcnpj></prestador></nfse>";
            if (GetCodRaisMunicipios().Contains(dados.Prestador.CodigoMunicipio.ToString()))
            {
                xml = UtilSignature.GetSignature(XmlUtils.GetXmlDocument(xml), "", Certificado);
            }
            return xml;
        }
        private string GetConsultarLoteRpsEnvio()
        {
            // The query looks up the authenticity code held in Protocolo, which GetReturnTrasmitir
            // fills after a transmission or GetWebMethodParamsConsultar copies from the request.
            return "<nfse><pesquisa><codigo_autenticidade>" + NFSETransmitir.Protocolo + "</codigo_autenticidade></pesquisa></nfse>";
        }
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var retorno = new Dictionary<string, string>();
            webMethodReturn = webMethodReturn.ToString().Trim();

            // A reply containing ITHEADER, or one that does not start with "<", is not parsed and
            // is returned whole under the empty key.
            if (webMethodReturn.ToString().Contains("ITHEADER") || !webMethodReturn.ToString().StartsWith("<"))
                retorno.Add("", webMethodReturn.ToString());
            else
            {
                // Every codigo element except the success text becomes a message.
                var itensDeRetorno = webMethodReturn.ToString().ToXDocument().XPathSelectElements(XDocumentUtils.ToXPathElement("codigo", true)).Where(item => item.Value != "00001 - Sucesso").ToArray();

                foreach (var item in itensDeRetorno)
                {
                    // Only the first two dash-separated pieces are used, so "E1 - bad - value"
                    // gives key E1 and text "bad". A value with no dash has no second piece, and
                    // the exception it causes is caught in GetNFSERetorno.
                    var mensagem = item.Value.Split('-').Select(it => it.Trim()).ToArray();

                    // Repeated codes append their text to the existing entry rather than adding a
                    // duplicate key.
                    if (retorno.Any(m => m.Key == mensagem[0]))
                        retorno[mensagem[0]] += " - " + mensagem[1];
                    else
                    {
                        retorno.Add(mensagem[0], mensagem[1]);
                    }
                }
            }

            // With no messages the reply replaces Xml, so an error-free call reports the returned
            // XML rather than the sent one.
            if (!retorno.Any())
                Xml = webMethodReturn.ToString();

            return retorno;
        }
        private string[] GetSchemas()
        {
            return new[] { Properties.Resources.IPM_schema };
        }

        protected override IWebService GetWebService()
        {
            return new IPMWebService(GetWsdl());
        }

        protected override void InitializeParameters()
        {
            // The names stay empty because IPMWebService.ExecuteMethod never reads methodName.
            ServiceName = "";
            TrasmitirWebServiceMethodName = "";
            CancelarWebServiceMethodName = "";
        }

        protected override string GetWsdl()
        {
            return "https://sync.nfs-e.net/datacenter/include/nfw/importa_nfw/nfw_import_upload.php?eletron=1";
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // Saves cod_verificador_autenticidade from the reply into Protocolo, which later
            // queries send as the search key.
            if (webMethodReturn != null)
                NFSETransmitir.Protocolo = webMethodReturn.ToString().Trim().ToXDocument().GetNodeValue(XDocumentUtils.ToXPathElement("cod_verificador_autenticidade", true));

            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
           // A query can run without an earlier transmission, so the shared state is created if
           // needed and filled from the request, replacing any Protocolo kept from a transmit.
           if (NFSETransmitir == null)
           {
               NFSETransmitir = new NFSETransmitir();
           }
           NFSETransmitir.Protocolo = dados.Protocolo;
           NFSETransmitir.Usuario = dados.Usuario;
           NFSETransmitir.Senha = dados.Senha;
           NFSETransmitir.Prestador.CodigoSiafi = dados.Prestador.CodigoSiafi;
           NFSETransmitir.Prestador.CPFCNPJ = dados.Prestador.CPFCNPJ;
            // Slot order is user, password, city code, CPFCNPJ, XML. IPMWebService reads these by
            // index, so transmit and cancel keep the same layout.
            return new object[] { NFSETransmitir.Usuario, NFSETransmitir.Senha, NFSETransmitir.Prestador.CodigoSiafi.ToString(), NFSETransmitir.Prestador.CPFCNPJ.ToString(), GetConsultarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { NFSETransmitir.Usuario, NFSETransmitir.Senha, NFSETransmitir.Prestador.CodigoSiafi.ToString(), NFSETransmitir.Prestador.CPFCNPJ.ToString(), GetXmlEnviarLoteRpsEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { dados.Usuario, dados.Senha, dados.Prestador.CodigoSiafi.ToString(), dados.Prestador.CPFCNPJ.ToString(), GetXmlCancelarNfseEnvio(dados) };
        }

        /// <summary>
        /// Mensagens is assigned first in the initializer and may overwrite Xml before Xml is read.
        /// After an error-free transmit, Xml therefore holds the reply; with errors it holds the
        /// sent XML; a query always gets the reply.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar ? webMethodReturn.ToString() : Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch (Exception)
            {
                // Any exception while parsing falls back to the raw reply as one message under the
                // empty key, with no Protocolo.
                return new NFSERetorno() { Mensagens = new Dictionary<string, string>() { { "", webMethodReturn.ToString() } }, Xml = webMethodReturn.ToString() };
            }
        }
        #endregion
        #endregion
    }
}
