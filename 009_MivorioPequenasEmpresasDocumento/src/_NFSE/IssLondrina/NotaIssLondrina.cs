/*
 * Builds requests for the Londrina ISS web service, sends them through the base
 * NotaEletronicaServico flow and turns the replies into NFSERetorno. Transmission sends one RPS
 * description to GerarNota. On a successful result, GetReturnTrasmitir stores the returned note
 * number as the protocol and queries ConsultarNfseServicoPrestado with it. Every outgoing request
 * object passes through ValidateSchema before it is sent. Replies are object arrays: the first
 * item holds the note or XML, and the second holds a list of error structures. GetReturnMessages
 * reads them and writes the shared Xml property, which GetNFSERetorno then copies.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssLondrina.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssLondrina.Resources.Extensions;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Extensions;
using Mivorio.PequenasEmpresas.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssLondrina
{
    /// <summary>
    /// Overrides the base hooks for service name, WSDL, call parameters and reply handling;
    /// consulting through NFSEConsultar is not offered.
    /// </summary>
    internal sealed class NotaIssLondrina : NotaEletronicaServico
    {
        #region Constructors

        public NotaIssLondrina(X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente) { }

        #endregion

        #region Methods

        /// <summary>
        /// Fallback rendering used when GetNFSERetorno fails. Item 0 is serialized unless its text
        /// is blank, and each error structure in item 1 is serialized and concatenated.
        /// </summary>
        private string ConvertReturnToXML(Object webMethodReturn)
        {
            var returnGerarNota = (Object[])webMethodReturn;

            var nota = returnGerarNota[0].ToString().Trim() != "" ? XmlUtils.Serializar(returnGerarNota[0], true) : "";
            var listErros = ((Object[])returnGerarNota[1]).Cast<tcEstruturaDescricaoErros>();
            var messages = listErros.Aggregate("", (current, actual) => current + XmlUtils.Serializar(actual, true));

            // Strips the declaration from each serialized error so the errors can nest inside
            // Mensagens. With two errors the result is
            // <GerarNotaResponse>note<Mensagens>err1err2</Mensagens></GerarNotaResponse>.
            messages = messages.Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");

            return string.Format("<GerarNotaResponse>{0}<Mensagens>{1}</Mensagens></GerarNotaResponse>", nota, messages);
        }

        /// <summary>
        /// Builds the query for the note just issued. Protocolo must already hold the note number,
        /// because Int32.Parse throws on null or non-numeric text.
        /// </summary>
        private Object GetConsultarNfseServicoPrestadoEnvio()
        {
            var xmlConsultarNfseServicoPrestadoEnvio = new tcConsultarNfseServicoPrestadoEnvio
            {
                ccm = NFSETransmitir.Prestador.CCM,
                cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                cpf = NFSETransmitir.Usuario,
                senha = NFSETransmitir.Senha,
                numero_nfse = Int32.Parse(NFSETransmitir.Protocolo)
            };

            return xmlConsultarNfseServicoPrestadoEnvio;
        }

        /// <summary>
        /// Runs SetSpecifiedProperty on the request and passes it to GetXml with the Londrina
        /// schema resource before sending. The XML that GetXml returns is discarded, and the same
        /// object is returned for use as the call parameter.
        /// </summary>
        private Object ValidateSchema(Object objXml)
        {
            SetSpecifiedProperty(objXml);
            GetXml(objXml, new string[] { Properties.Resources.nfse_londrina });

            return objXml;
        }

        /// <summary>
        /// Maps the transmission data onto one RPS description. Money fields go through
        /// ConvertToString, so 1234.565 rounds to 1234.56 (banker's rounding) before currency
        /// formatting. aliquota is first scaled by ToPercent, so 0.05 is formatted as 5. servico
        /// keeps only the digits of the item code, so "14.01" gives 1401.
        /// </summary>
        private tcDescricaoRps GetXmlEnviarLoteRpsEnvio()
        {
            var xmlEnviarLoteRpsEnvio = new tcDescricaoRps()
            {
                ccm = NFSETransmitir.Prestador.CCM,
                cnpj = NFSETransmitir.Prestador.CPFCNPJ,
                cpf = NFSETransmitir.Usuario,
                senha = NFSETransmitir.Senha,
                aliquota = NFSETransmitir.Servico.Aliquota.ToPercent().ConvertToString(),
                servico = NFSETransmitir.Servico.ItemListaServico.ConvertToInteger(),
                situacao = NFSETransmitir.FieldSituacao(),
                valor = NFSETransmitir.Servico.ValorServico.ConvertToString(),
                @base = NFSETransmitir.Servico.BaseCalculo.ConvertToString(),
                ir = NFSETransmitir.Servico.ValorIr.ConvertToString(),
                pis = NFSETransmitir.Servico.ValorPis.ConvertToString(),
                cofins = NFSETransmitir.Servico.ValorCofins.ConvertToString(),
                csll = NFSETransmitir.Servico.ValorCsll.ConvertToString(),
                inss = NFSETransmitir.Servico.ValorInss.ConvertToString(),
                retencao_iss = NFSETransmitir.Servico.ValorIss.ConvertToString(),
                incentivo_fiscal = Convert.ToInt32(NFSETransmitir.IncentivoFiscal),
                cod_municipio_prestacao_servico = NFSETransmitir.FieldCodMunicipioPrestacaoServico(),
                cod_pais_prestacao_servico = NFSETransmitir.FieldCodPaisPrestacaoServico(),
                cod_municipio_incidencia = NFSETransmitir.FieldCodMunicipioPrestacaoServico(),
                descricaoNF = NFSETransmitir.Servico.Discriminacao,
                tomador_tipo = NFSETransmitir.FieldTomadorTipo(),
                tomador_cnpj = NFSETransmitir.Tomador.CPFCNPJ,
                tomador_email = NFSETransmitir.Tomador.Email,
                tomador_ie = NFSETransmitir.Tomador.IE ?? "",
                tomador_im = NFSETransmitir.Tomador.IM ?? "",
                tomador_razao = NFSETransmitir.Tomador.RazaoSocial,
                tomador_endereco = NFSETransmitir.Tomador.Endereco.Logradouro,
                tomador_numero = NFSETransmitir.Tomador.Endereco.Numero,
                tomador_complemento = NFSETransmitir.Tomador.Endereco.Complemento,
                tomador_bairro = NFSETransmitir.Tomador.Endereco.Bairro,
                tomador_CEP = NFSETransmitir.Tomador.Endereco.CEP.ToString(),
                tomador_cod_cidade = NFSETransmitir.Tomador.Endereco.CodigoMunicipio.ToString(),
                tomador_fone = NFSETransmitir.Tomador.Telefone,
                tomador_ramal = "",
                tomador_fax = "",
                rps_num = NFSETransmitir.Numero.ConvertToInteger(),
                rps_serie = NFSETransmitir.Serie,
                rps_dia = NFSETransmitir.DataEmissao.Day,
                rps_mes = NFSETransmitir.DataEmissao.Month,
                rps_ano = NFSETransmitir.DataEmissao.Year
            };

            return xmlEnviarLoteRpsEnvio;
        }

        /// <summary>
        /// Builds the cancel request for the note number in Numero. Int32.Parse throws on non-digit
        /// text, unlike the ConvertToInteger used for the RPS number.
        /// </summary>
        private tcDescricaoCancelaNota GetXmlCancelarNfseEnvio(NFSECancelar NFSECancelar)
        {
            var xmlEnviarLoteRpsEnvio = new tcDescricaoCancelaNota
            {
                ccm = NFSECancelar.Prestador.CCM,
                cnpj = NFSECancelar.Prestador.CPFCNPJ,
                cpf = NFSECancelar.Usuario,
                senha = NFSECancelar.Senha,
                nota = Int32.Parse(NFSECancelar.Numero),
                motivo = NFSECancelar.MotivoCancelamento,
                email = "",
            };

            return xmlEnviarLoteRpsEnvio;
        }


        /// <summary>
        /// Sets Xml as a side effect and returns error texts keyed by error id.
        /// </summary>
        private Dictionary<string, string> GetReturnMessages(Object[] returnItems) {
            var messages = new Dictionary<string, string>();

            // A first item whose text contains "<?xml", in any letter case, is taken as finished
            // XML and stored as is; the error list is then not read.
            if (returnItems[0].ToString().ToUpper().Contains("<?XML"))
            {
                Xml = returnItems[0].ToString();
            }
            else
            {
                var listErros = ((Object[])returnItems[1]).Cast<tcEstruturaDescricaoErros>();

                if(listErros.Any())
                {
                    listErros.ToList().ForEach(message => 
                    {
                        // The text is DescricaoProcesso, a line break, then "Correção: " and
                        // DescricaoErro. Dictionary.Add throws on a repeated id, which sends
                        // GetNFSERetorno to its fallback.
                        messages.Add(message.id, string.Format("{0}{2}Correção: {1}", message.DescricaoProcesso, message.DescricaoErro, Environment.NewLine));
                    });
                }

                // Copies the first item into a local tcRetornoNota by property name. Only
                // Resultado 1 sets Xml; otherwise Xml keeps its earlier value.
                var retorno = returnItems[0].Cast<tcRetornoNota>();

               if(retorno.Resultado == 1)
               {
                   Xml = XmlUtils.Serializar(retorno, true);
               }
            }

            return messages;
        }

        protected override void InitializeParameters()
        {
            // The base class reads these names to pick the service and the web methods for
            // transmitting and cancelling.
            ServiceName = "ModuloEmissorNFSe";

            TrasmitirWebServiceMethodName = "GerarNota";
            CancelarWebServiceMethodName = "CancelarNota";
        }

        protected override string GetWsdl()
        {
            // Production uses the HTTPS endpoint; every other Ambiente uses the test endpoint.
            return Ambiente == Ambiente.Producao
                              ? "https://iss.londrina.pr.gov.br/ws/v1_02/sigiss_ws.php?wsdl"
                              : "http://testeiss.londrina.pr.gov.br/ws/v1_02/sigiss_ws.php?wsdl";
        }

        /// <summary>
        /// Second step of transmission. A reply whose Resultado is not 1 is returned unchanged. On
        /// success the note number becomes Protocolo; this must happen before the query object is
        /// built, because that object parses Protocolo. A null reply goes straight to the query
        /// with whatever Protocolo already holds.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            if (webMethodReturn != null)
            {
                var retorno = ((object[])webMethodReturn)[0].Cast<tcRetornoNota>();

                if (retorno.Resultado != 1)
                    return webMethodReturn;

                NFSETransmitir.Protocolo = retorno.Nota.ToString();
            }

            return GetWebService().ExecuteMethod<Object>("ConsultarNfseServicoPrestado", new object[] { ValidateSchema(GetConsultarNfseServicoPrestadoEnvio()) });
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { ValidateSchema(GetXmlEnviarLoteRpsEnvio()) };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { ValidateSchema(GetXmlCancelarNfseEnvio(dados)) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // Consulting through NFSEConsultar always throws; the note is queried inside
            // GetReturnTrasmitir instead.
            throw new NotSupportedException();
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Mensagens is assigned before Xml in this initializer, so Xml here already holds
                // what GetReturnMessages wrote.
                return new NFSERetorno()
                {
                    Mensagens = GetReturnMessages((object[])webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = Xml,
                };
            }
            catch
            {
                // Any failure while reading the reply, such as a bad cast or a repeated error id,
                // yields only the raw reply as rendered by ConvertReturnToXML.
                return new NFSERetorno { Xml = ConvertReturnToXML(webMethodReturn) };
            }
        }

        protected override DocumentosEletronicos.Resources.Class.IWebService GetWebService()
        {
            // A new WebServiceLondrina is built on each call from the current WSDL, service name
            // and certificate.
            return new WebServiceLondrina(GetWsdl(), ServiceName, Certificado);
        }

        #endregion
    }
}
