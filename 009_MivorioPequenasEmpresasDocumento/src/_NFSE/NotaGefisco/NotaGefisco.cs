/*
 * Builds municipal service-invoice (NFS-e) requests as hand-assembled SOAP body strings, sends
 * them through a SOAP client made from the WSDL and the certificate, and reads the XML replies. A
 * transmission serializes a Nota, with its taker and service items, into a LeRPSeGravaNota body
 * together with the credentials. The receipt number read from the reply is stored in
 * NFSETransmitir.Protocolo, and later query bodies send it back as iRPS. Queries and cancellations
 * use their own input objects. Queries first copy their data into NFSETransmitir, because the
 * query body builder reads only from there.
 */
#region

using System;
using System.Collections.Generic;
using System.Linq;
using System.Security;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaGefiscoProducao;
using Mivorio.PequenasEmpresas.Utils;
using Tomador = Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaGefiscoProducao.Tomador;

#endregion

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaGefisco
{
    internal sealed class NotaGefisco : NotaEletronicaServico
    {
        #region Fields

        /// <summary>
        /// Running item index shared by GetItensServico and GetItemServico. GetItemServico reads it
        /// as the item's iSequencia, so it must hold the right value before each item is built.
        /// </summary>
        public int contadorServico = 0;

        public NotaGefisco(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
        }

        #endregion Fields

        #region Methods

        /// <summary>
        /// Reads the Protocolo node from the reply into NFSETransmitir.Protocolo. A null reply
        /// leaves the stored value unchanged. Any failure is rethrown as a plain Exception whose
        /// message is the reply text.
        /// </summary>
        private string GetProtocolo(object webMethodReturn)
        {
            try
            {
                if (webMethodReturn != null)
                    NFSETransmitir.Protocolo = webMethodReturn
                        .ToXDocument()
                        .GetNodeValue("Protocolo".ToXPathElement());
                return NFSETransmitir.Protocolo;
            }
            catch
            {
                throw new Exception(webMethodReturn.ToString());
            }
        }

        private object GetOperationConsultarLoteRps()
        {
            // The operation is set before the call, so the shared web-service path knows a query
            // is running.
            CurrentOperation = Operation.Consultar;
            return GetWebService()
                .ExecuteMethod<object>("ConsultarLoteRps", GetConsultarLoteRps());
        }

        /// <summary>
        /// Polls the query up to five times and stops early once the status reaches 3 or more.
        /// </summary>
        private void AguardarProcessamentoLote()
        {
            var numeroConsultas = 0;
            var situacaoLote = 0;
            object retorno = new object();

            CurrentOperation = Operation.Consultar;

            do
            {
                numeroConsultas++;

                // The counter is already at least 1 here, so the delay argument is 5000 on every
                // pass, including the first.
                retorno = ThreadUtils.WaitAndExecute<object>(
                    () => GetWebService().ExecuteMethod<object>("ConsultarLoteRps", this.GetConsultarLoteRps()),
                    numeroConsultas == 0 ? 0 : 5000);

                // The status is the Protocolo node parsed as an integer. A missing node counts as
                // 3, which ends the loop. A non-numeric value throws FormatException.
                situacaoLote = Int32.Parse(retorno
                    .ToXDocument()
                    .GetNodeValueNullable("Protocolo".ToXPathElement()) ?? "3");

            } while ((situacaoLote < 3 && numeroConsultas < 5));

        }

        private string GetXmlNotaEnvio()
        {
            var notas = new Nota[1];
            notas[0] = GetCabecalho();

            var xml = new StringBuilder();
            // The serialized note has its XML declaration and default namespace attribute removed,
            // so it can nest inside this wrapper, which declares the namespace once.
            xml.Append("<LeRPSeGravaNota xmlns=\"http://tempuri.org\"><tNota>");
            xml.Append(GetXml(notas[0]).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("xmlns=\"http://tempuri.org\"", ""));
            xml.Append("</tNota>");
            // Credentials go through SecurityElement.Escape, so characters such as & or < cannot
            // break the hand-built XML.
            xml.Append("<iCMC>" + SecurityElement.Escape(NFSETransmitir.Usuario) + "</iCMC>");
            xml.Append("<sLogin>" + SecurityElement.Escape(NFSETransmitir.Prestador.CPFCNPJ) + "</sLogin>");
            xml.Append("<sSenha>" + SecurityElement.Escape(NFSETransmitir.Senha) + "</sSenha>");
            xml.Append("</LeRPSeGravaNota>");

            // The request is kept in Xml so GetNFSERetorno can return it alongside the server
            // reply.
            Xml = xml.ToString();

            return Xml;
        }

        private Nota GetCabecalho()
        {
            var nota = new Nota()
            {

                sRetorno = "",
                sContribuinte = NFSETransmitir.Prestador.CPFCNPJ,
                iRecibo = Int32.Parse(NFSETransmitir.Numero),
                dDataRecibo = this.GetDataEmissao(),
                iNota = Int32.Parse(NFSETransmitir.Numero),
                sSerie = "NE",
                dDataEmissao = this.GetDataEmissao(),

                sCodigoVerificador = "",
                sSituacao = "N",
                sSt = "N",
                sTributacao = "N",

                nValorTotal = NFSETransmitir.Servico.ValorServico,
                nValorIss = NFSETransmitir.Servico.ValorIss,
                nValorBaseCalculo = NFSETransmitir.Servico.BaseCalculo,
                tTomador = this.GetTomador(),
                iLinhas = (NFSETransmitir.Servicos == null ? 1 : NFSETransmitir.Servicos.Count),
                nIrAliquota = NFSETransmitir.Servico.AliquotaIr,
                nIrValor = NFSETransmitir.Servico.ValorIr,
                nPisPasep = NFSETransmitir.Servico.ValorPis,
                nCofins = NFSETransmitir.Servico.ValorCofins,
                nInss = NFSETransmitir.Servico.ValorInss,
                nCsll = NFSETransmitir.Servico.ValorCsll,
                tItens = this.GetItensServico(),
                sObservacao1 = NFSETransmitir.Observacao

            };

            return nota;
        }

        private Tomador GetTomador()
        {
            var tomador = new Tomador()
            {
                
                sCPFTomador = GetCpfTomador(),
                sNomeTomador = this.NFSETransmitir.Tomador.RazaoSocial,
                sCidadeTomador = this.NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
                sEnderecoTomador = this.NFSETransmitir.Tomador.Endereco.Logradouro,
                sEmailTomador = this.NFSETransmitir.Tomador.Email,
                sUfTomador = this.NFSETransmitir.Tomador.Endereco.UF,
                sTipoTomador = "",
            };
            return tomador;
        }

        private Itens[] GetItensServico()
        {
            // One slot when only the single Servico is present, else one per entry in Servicos.
            // The counter is reset on each call, so the sequence numbers restart at 0.
            var itens = new Itens[(NFSETransmitir.Servicos == null ? 1 : NFSETransmitir.Servicos.Count)];

            contadorServico = 0;
            if (NFSETransmitir.Servicos == null)
                itens[contadorServico] = GetItemServico(NFSETransmitir.Servico);
            else
            {
                foreach (var servico in NFSETransmitir.Servicos)
                {
                    // The item is built before the counter is incremented, so three services get
                    // iSequencia 0, 1 and 2.
                    itens[contadorServico] = this.GetItemServico(servico);
                    contadorServico++;
                }
            }

            return itens;
        }

        private Itens GetItemServico(Servico servico)
        {
            var itemServico = new Itens
            {
                iSequencia = (contadorServico),
                iServico = Int32.Parse(servico.ItemListaServico.Replace(".", "")),
                sCNAE = servico.CodigoCnae.ToString().Replace(".", ""),
                nValorServico = servico.ValorServico,
                sDescricao = servico.DescricaoServico,
                nAliquota = servico.Aliquota,
                nValorIss = servico.ValorIss,
                nValorTotal = (servico.ValorServico * (decimal)servico.Quantidade)
            };

            return itemServico;
        }

        private string GetCpfTomador()
        {
            // Removes CNPJ/CPF punctuation, so "12.345.678/0001-90" becomes "12345678000190".
            return NFSETransmitir.Tomador.CPFCNPJ.Replace(".", "").Replace("-", "").Replace("/", "");
        }

        private string GetConsultarLoteRps()
        {
            var xml = new StringBuilder();
            xml.Append("<ConsultaNotaporRPS xmlns=\"http://tempuri.org\">");
            xml.Append("<iCMC>" + SecurityElement.Escape(NFSETransmitir.Usuario) + "</iCMC>");
            xml.Append("<sLogin>" + SecurityElement.Escape(NFSETransmitir.Prestador.CPFCNPJ) + "</sLogin>");
            xml.Append("<sSenha>" + SecurityElement.Escape(NFSETransmitir.Senha) + "</sSenha>");
            // The receipt number stored by GetReturnTrasmitir, or copied from the query input, is
            // sent as the RPS number.
            xml.Append("<iRPS>" + SecurityElement.Escape(NFSETransmitir.Protocolo) + "</iRPS>");
            xml.Append("<sCPFCNPJ>" + SecurityElement.Escape(NFSETransmitir.Prestador.CPFCNPJ) + "</sCPFCNPJ>");
            // In .NET custom formats, "/" is replaced by the current culture's date separator, so
            // the exact text depends on the thread culture.
            xml.Append("<dDataRecibo>" + NFSETransmitir.DataCompetencia.ToString("yyyy/MM/dd") + "</dDataRecibo>");
            xml.Append("</ConsultaNotaporRPS>");

            return xml.ToString();
        }

        private object GetCancelarNfseEnvio(NFSECancelar dados)
        {
            var cancelamento = new CancelamentoNota()
            {
                sRetornoCanc = "",
                sContribuinteCanc = dados.Prestador.CPFCNPJ,
                iNotaCanc = Int32.Parse(dados.Lote),
                sSerieCanc = "NE",
                dDataCancelamento = DateTime.Now.Date,
                sMotivoCanc = dados.MotivoCancelamento,
            };

            var xml = new StringBuilder();
            xml.Append(
                "<CancelarNota xmlns=\"http://tempuri.org\">"
                + GetXml(cancelamento).Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "").Replace("xmlns=\"http://tempuri.org\"", "").Replace("CancelamentoNota", "tCancelamentoNota")
            );
            xml.Append("<iCMC>" + SecurityElement.Escape(dados.Usuario) + "</iCMC>");
            xml.Append("<sLogin>" + SecurityElement.Escape(dados.Prestador.CPFCNPJ) + "</sLogin>");
            xml.Append("<sSenha>" + SecurityElement.Escape(dados.Senha) + "</sSenha>");
            xml.Append("</CancelarNota>");

            return xml.ToString();
        }

        private DateTime GetDataEmissao()
        {
            // Rebuilds the emission date without its fraction of a second, so 10:15:30.750 becomes
            // 10:15:30. The resulting DateTime has Kind Unspecified.
            return new DateTime(this.NFSETransmitir.DataEmissao.Year, this.NFSETransmitir.DataEmissao.Month, this.NFSETransmitir.DataEmissao.Day, this.NFSETransmitir.DataEmissao.Hour, this.NFSETransmitir.DataEmissao.Minute, this.NFSETransmitir.DataEmissao.Second);
        }

        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var dicRetorno = new Dictionary<string, string>();
            XmlDocument doc = new XmlDocument();
            // A null resolver stops the parser from fetching any external DTD or entity the reply
            // might reference.
            doc.XmlResolver = null;
            doc.LoadXml(webMethodReturn.ToString());
            XmlNodeList itemRetorno = doc.GetElementsByTagName("m:sRetorno");

            // Cancellation replies carry their message in sRetornoCanc instead of sRetorno.
            if (webMethodReturn.ToString().Contains("sRetornoCanc"))
            {
                itemRetorno = doc.GetElementsByTagName("m:sRetornoCanc");
            }
            
            // Splitting on every non-digit and joining the pieces keeps only the digits, in order.
            // "Erro 12: campo 3" gives "123", and text without digits gives "".
            var codigoRetorno = string.Join("", System.Text.RegularExpressions.Regex.Split(itemRetorno[0].InnerText.ToString(), @"[^\d]"));

            // These two texts mean success and return an empty dictionary. Any other text becomes
            // a single entry. If the tag is absent, itemRetorno[0] is null and the exception
            // reaches the catch in GetNFSERetorno.
            if (itemRetorno[0].InnerText != "Atualizado OK" && itemRetorno[0].InnerText != "Nota Encontrada")
            {
                if (webMethodReturn.ToString().Contains("sRetornoCanc"))
                {
                    // For cancellations the value is the text of the last matching node, while the
                    // key still comes from the first.
                    dicRetorno.Add(codigoRetorno ?? "", itemRetorno[itemRetorno.Count - 1].InnerText.ToString());
                }
                else
                {
                    dicRetorno.Add(codigoRetorno ?? "", itemRetorno[0].InnerText.ToString());
                }
            }
            return dicRetorno;
        }

        protected override void InitializeParameters()
        {
            // The base class uses these names to pick the service and the method for each
            // operation.
            ServiceName = "NFSePrefeituraCamboriu";

            TrasmitirWebServiceMethodName = "LeRPSeGravaNota";
            ConsultarWebServiceMethodName = "ConsultaNotaporRPS";
            CancelarWebServiceMethodName = "CancelarNota";
        }

        protected override string GetWsdl()
        {
            // Production and homologation resolve to the same WSDL address.
            return Ambiente == Ambiente.Producao
                ? "http://simple.camboriu.sc.gov.br/LISIPMC/NFSePrefeituraCamboriu.wso?WSDL"
                : "http://simple.camboriu.sc.gov.br/LISIPMC/NFSePrefeituraCamboriu.wso?WSDL";
        }

        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.LoadXml(webMethodReturn.ToString());
            // The first m:iRecibo node holds the receipt number. Its spaces are removed before it
            // is stored as the protocol for later queries.
            XmlNodeList itemRetorno = doc.GetElementsByTagName("m:iRecibo");
            if (!string.IsNullOrEmpty(itemRetorno[0].InnerText))
            {
                NFSETransmitir.Protocolo = itemRetorno[0].InnerText.Replace(" ", "").Trim();
            }

            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlNotaEnvio() };
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            return new object[] { GetCancelarNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // GetConsultarLoteRps reads only NFSETransmitir, so a query made without a previous
            // transmission needs an instance to carry its data.
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;
            NFSETransmitir.DataCompetencia = dados.Data;

            return new object[] { GetConsultarLoteRps() };
        }

        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // On success, the text is the request XML followed by the reply.
                return new NFSERetorno()
                {
                    Mensagens = this.GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = this.Xml + webMethodReturn.ToString(),
                };
            }
            catch
            {
                // If parsing the messages fails, no messages or protocol are returned, and the
                // text is the reply followed by the request.
                return new NFSERetorno()
                {
                    Xml = webMethodReturn.ToString() + this.Xml,
                };
            }
        }

        protected override IWebService GetWebService()
        {
            // A new client is made on every call, from the current environment's WSDL and the
            // certificate given to the constructor.
            return new SoapWebService(GetWsdl(), Certificado);
        }
        #endregion Methods

    }
}
