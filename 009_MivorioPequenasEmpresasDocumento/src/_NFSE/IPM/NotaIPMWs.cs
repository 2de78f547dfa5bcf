/*
 * Builds the request payloads for an NFS-e web service and reads its replies, plugging into the
 * transmit, cancel and query flow of NotaEletronicaServico through overridden hooks. Transmission
 * serializes an object tree built from NFSETransmitir by the GetListaNfse helpers, while
 * cancellation and query build their XML by string concatenation. Each request goes out as user,
 * password, provider Siafi code, provider CPF/CNPJ and the XML, in that order. Replies pass
 * through GetReturnTrasmitir, which stores the verification code as the protocol, and
 * GetNFSERetorno, which turns codigo elements into a message dictionary. The shared Xml property
 * holds the last built request and can be overwritten with the raw reply.
 */
using System.Linq;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Extensions;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using System;
using System.Text;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM
{
    internal sealed class NotaIPMWs : NotaEletronicaServico
    {
        public NotaIPMWs(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        /// <summary>
        /// Serializes the tree, removes the closing root tag, then cuts everything before the first
        /// "&lt;nfse" so only the nfse element is sent; if the serialized text held no "&lt;nfse",
        /// IndexOf would return -1 and Substring would throw.
        /// </summary>
        private string GetXmlEnviarLoteRpsEnvio()
        {
            var listaNfse = new ListaNfse()
            {
                nfse = new ListaNfseNfse()
                {
                    id = NFSETransmitir.Numero,
                    nf = GetListaNfseNf(),
                    prestador = GetListaNfsePrestador(),
                    tomador = GetListaNfseTomador(),
                    itens = GetListaNfseNfseLista()
                }
            };

            // The result is kept in Xml because GetNFSERetorno returns it as the sent document.
            Xml = GetXml(listaNfse, GetSchemas()).Replace("</ListaNfse>", "");
            Xml = Xml.Substring(Xml.IndexOf("<nfse"));

            // Signing depends on a string match of the provider's municipality code against
            // GetCodRaisMunicipios, so a code of 4215000 is signed while any code not in that list
            // is sent unsigned.
            if (GetCodRaisMunicipios().Contains(NFSETransmitir.Prestador.CodigoMunicipio.ToString()))
            {
                Xml = UtilSignature.GetSignature(XmlUtils.GetXmlDocument(Xml), "", Certificado);
            }

            return Xml;
        }

        /// <summary>
        /// A new list is built on every call; it is shared by the transmission and cancellation
        /// signing checks.
        /// </summary>
        private List<string> GetCodRaisMunicipios()
        {
            return new List<string>() { "4214805", "4215000" };
        }

        public ListaNfseNfseNF GetListaNfseNf() {
            // Both valor_total and valor_rps come from ValorServico, and the discount is always
            // sent as a formatted zero.
            return new ListaNfseNfseNF()
            {
                valor_total = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorServico),
                valor_desconto = NotaIPMExtensions.FormatDecimal(0),
                valor_ir = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorIr),
                valor_inss = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorInss),
                valor_contribuicao_social = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorCsll),
                valor_rps = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorServico),
                valor_pis = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorPis),
                valor_cofins = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorCofins),
                observacao = NFSETransmitir.Observacao
            };
        }

        public ListaNfseNfsePrestador GetListaNfsePrestador() {
            return new ListaNfseNfsePrestador()
            {
                cpfcnpj = NFSETransmitir.Prestador.CPFCNPJ,
                cidade = NFSETransmitir.Prestador.CodigoSiafi.ToString()
            };
        }

        public ListaNfseNfseTomador GetListaNfseTomador() {

            // The person type is derived from the CPF/CNPJ length: 11 characters gives "F", 14
            // gives "J", any other length gives "E"; for example "12345678000199" has 14
            // characters and yields "J".
            return new ListaNfseNfseTomador()
            {
                tipo = NFSETransmitir.Tomador.CPFCNPJ.Length == 11 ? "F" : 
                    NFSETransmitir.Tomador.CPFCNPJ.Length == 14 ? "J" : "E",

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

        public ListaNfseNfseLista[] GetListaNfseNfseLista() {

            // The array has one slot when Servicos is null, filled from the single Servico, or one
            // slot per entry of Servicos otherwise.
            var retorno = new ListaNfseNfseLista[NFSETransmitir.Servicos == null ? 1 : NFSETransmitir.Servicos.Count];
            var count = 0;

            if (NFSETransmitir.Servicos == null)
            {
                retorno[count] = GetItemServico(NFSETransmitir.Servico);
            }
            else {
                foreach (var servico in NFSETransmitir.Servicos)
                {
                    retorno[count] = GetItemServico(servico);
                    count++;
                }
            }
            return retorno;
        }

        ListaNfseNfseLista GetItemServico(Servico item)
        {
            // Description, rate, quantity and unit value come from the item passed in, while the
            // list-item code, tax situation, deduction and withheld ISS are read from
            // NFSETransmitir.Servico. The taxable value is ValorServico when the provider's
            // municipality code is in GetCodRaisValorTributavel and ValorLiquidoNfse otherwise.
            var listaNfseNfseLista = new ListaNfseNfseLista()
            {
                codigo_item_lista_servico = NFSETransmitir.Servico.ItemListaServico.GetNumber(),
                descritivo = item.Discriminacao,
                aliquota_item_lista_servico = item.Aliquota.ToString(),
                situacao_tributaria = ((int)NFSETransmitir.Servico.TipoTributacao).ToString(),
                valor_tributavel = GetCodRaisValorTributavel().Contains(NFSETransmitir.Prestador.CodigoMunicipio.ToString()) ? NotaIPMExtensions.FormatDecimal(item.ValorServico) : NotaIPMExtensions.FormatDecimal(item.ValorLiquidoNfse),
                valor_deducao = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorDeducoes),
                valor_issrf = NotaIPMExtensions.FormatDecimal(NFSETransmitir.Servico.ValorIssRetido),
                unidade_quantidade = item.Quantidade.ToString(),
                unidade_valor_unitario = item.ValorServico.ToString()
            };

            // Municipal taxation sends "1" with the provider's Siafi code as the place of service;
            // otherwise "0" is sent, with the service's Siafi code unless it is an empty string,
            // in which case the recipient's address Siafi code is used.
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

        private List<string> GetCodRaisValorTributavel()
        {
            return new List<string>() { "4309605", "4215000" };
        }

        /// <summary>
        /// Builds the cancellation document with a fixed series of 1 and situation "C", taking the
        /// reason as the observation; it goes through the same municipality signing rule as
        /// transmission.
        /// </summary>
        private string GetXmlCancelarNfseEnvio(NFSECancelar dados)
        {
            var xml =
                "<nfse><nf><serie_nfse>1</serie_nfse><numero>" + dados.Numero +
                "</numero><situacao>C</situacao><observacao>" + dados.MotivoCancelamento +
                "</observacao></nf><prestador><cpfcnpj>" + dados.Prestador.CPFCNPJ + "</cpfcnpj></prestador></nfse>";

            if (GetCodRaisMunicipios().Contains(dados.Prestador.CodigoMunicipio.ToString()))
            {
                xml = UtilSignature.GetSignature(XmlUtils.GetXmlDocument(xml), "", Certificado);
            }

            return xml;
        }

        /// <summary>
        /// Reads the protocol from NFSETransmitir, so GetWebMethodParamsConsultar must have copied
        /// it there first.
        /// </summary>
        private string GetConsultarLoteRpsEnvio()
        {
            return
                "<nfse><pesquisa><codigo_autenticidade>" + 
                NFSETransmitir.Protocolo + 
                "</codigo_autenticidade></pesquisa></nfse>";
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var dicionario = new Dictionary<string, string>();

            // A reply containing "ITHEADER" or not starting with "<" is not parsed; its whole text
            // is stored under the empty key.
            if (webMethodReturn.ToString().Contains("ITHEADER") || !(webMethodReturn.ToString().StartsWith("<")))
                dicionario.Add("", webMethodReturn.ToString());
            else
            {
                // Collects every codigo element except the exact success text.
                var elements = XDocumentUtils.ToXDocument(webMethodReturn).
                    XPathSelectElements(XDocumentUtils.ToXPathElement("codigo", true)).
                    Where(item => item.Value != "00001 - Sucesso").ToArray();

                foreach (var item in elements)
                {
                    // Splits on '-' and trims, so "00123 - Campo invalido" gives key "00123" and
                    // text "Campo invalido"; text after a second hyphen is dropped, and a value
                    // with no hyphen makes mensagem[1] throw, which GetNFSERetorno catches.
                    var mensagem = item.Value.Split('-').Select(it => it.Trim()).ToArray();
                    var ansiEncoding = Encoding.GetEncoding("ISO-8859-1");
                    var utf8Encoding = Encoding.UTF8;
                    var bytes = ansiEncoding.GetBytes(mensagem[1]);
                    var convertedBytes = Encoding.Convert(ansiEncoding, utf8Encoding, bytes);
                    var utf8String = utf8Encoding.GetString(convertedBytes);

                    // A repeated code appends its text with " - " instead of adding a duplicate
                    // key.
                    if (dicionario.Any(m => m.Key == mensagem[0]))
                    {
                        dicionario[mensagem[0]] = dicionario[mensagem[0]] + " - " + mensagem[1];
                    }
                    else
                    {
                        dicionario.Add(mensagem[0], mensagem[1]);
                    }
                }
            }

            // When no message was found, the raw reply replaces the built request in Xml.
            if (!dicionario.Any())
                Xml = webMethodReturn.ToString();

            return dicionario;
        }

        private string[] GetSchemas()
        {
            // The embedded schema is handed to GetXml together with the object tree when
            // serializing.
            return new[] {
                Properties.Resources.IPM_schema
            };
        }

        protected override IWebService GetWebService()
        {
            // The client is created from the address returned by GetWsdl.
            return new IPMWebService(GetWsdl());
        }

        protected override void InitializeParameters()
        {
            ServiceName = "";
            TrasmitirWebServiceMethodName = "";
            CancelarWebServiceMethodName = "";
        }

        #region Sobrecarga

        protected override string GetWsdl()
        {
            // Returns one fixed endpoint for every municipality; the Ambiente passed to the
            // constructor does not change it.
            return "https://riodosul.atende.net/atende.php?pg=rest&service=WNERestServiceNFSe&cidade=padrao";
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // A null reply leaves Protocolo unchanged; otherwise the verification code is read and
            // later sent as codigo_autenticidade in queries.
            if (webMethodReturn != null)
                NFSETransmitir.Protocolo = XDocumentUtils.GetNodeValue(XDocumentUtils.ToXDocument(webMethodReturn),
                    XDocumentUtils.ToXPathElement("cod_verificador_autenticidade", true));

            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Creates NFSETransmitir when no transmission happened in this instance, so a query
            // can run on its own.
            if (NFSETransmitir == null)
            {
                NFSETransmitir = new NFSETransmitir();
            }

            // These values are copied into NFSETransmitir because GetConsultarLoteRpsEnvio and
            // GetNFSERetorno read the protocol from there.
            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;
            NFSETransmitir.Prestador.CodigoSiafi = dados.Prestador.CodigoSiafi;

            return new object[]
            {   
                NFSETransmitir.Usuario,
                NFSETransmitir.Senha,
                NFSETransmitir.Prestador.CodigoSiafi.ToString(),
                dados.Prestador.CPFCNPJ.ToString(),
                GetConsultarLoteRpsEnvio()
            };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // GetXmlEnviarLoteRpsEnvio runs while this array is built and also sets Xml.
            return new object[]
            {
                NFSETransmitir.Usuario,
                NFSETransmitir.Senha,
                NFSETransmitir.Prestador.CodigoSiafi.ToString(),
                NFSETransmitir.Prestador.CPFCNPJ.ToString(),
                GetXmlEnviarLoteRpsEnvio()
            };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // Credentials and provider data come from the cancellation request, not from
            // NFSETransmitir.
            return new object[]            
            {
                dados.Usuario,
                dados.Senha,
                dados.Prestador.CodigoSiafi.ToString(),
                dados.Prestador.CPFCNPJ.ToString(),
                GetXmlCancelarNfseEnvio(dados)
            };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try {
                // Initializers run in order, so GetMensagensRetorno may set Xml before the Xml
                // entry reads it; the raw reply is returned when Xml is empty or the operation is
                // a query, otherwise the built request.
                return new NFSERetorno()
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar ? webMethodReturn.ToString() : Xml,
                    XmlConsulta = webMethodReturn.ToString()
                };
            }
            catch (Exception)
            {
                // Any failure while parsing, such as a code without a hyphen, yields the raw reply
                // as both the single message under the empty key and the Xml, with no protocol.
                return new NFSERetorno()
                {
                    Mensagens = new Dictionary<string, string>() { { "", webMethodReturn.ToString() } },
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        #endregion
    }
}
