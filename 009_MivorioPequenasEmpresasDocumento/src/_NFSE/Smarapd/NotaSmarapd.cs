/*
 * Builds the service-invoice requests to send, query and cancel, and reads the text replies. Send
 * and cancel payloads are signed with the certificate. getCabecalhoXml then wraps each request
 * after the user, a password hash and the municipality code, with the payload carried as CDATA.
 * GetWebService chooses the entry or exit service from CurrentOperation. After a send,
 * GetReturnTrasmitir stores the receipt code in NFSETransmitir.Protocolo and runs a query right
 * away. NFSETransmitir and Xml are shared state that several methods write.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utilitarios;
using Ambiente = Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Ambiente;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Xml;
using System.IO;
using System.Web.Services.Protocols;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd
{
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd.Resources.Extensions;
    sealed class NotaSmarapd : NotaEletronicaServico
    {
        public NotaSmarapd(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao)
            : base(certificado, ambiente, NFSEConfiguracao)
        {
        }

        string currentWsdl;

        /// <summary>
        /// Overwrites the credentials on NFSETransmitir, so NFSETransmitir must already exist and
        /// this must run before any request is wrapped.
        /// </summary>
        void SetDadosForAmbienteTeste()
        {
            NFSETransmitir.Usuario = "555.555.555-55";
            NFSETransmitir.Senha = "1234";
        }

        string GetXmlEnviarLoteRpsEnvio()
        {
            // Holds one tc_nfd. tppessoa is J when CPFCNPJ is longer than 11 characters: a
            // 14-digit CNPJ gives J and an 11-digit CPF gives F. tributadonomunicipio is false
            // only for TributacaoForaMunicipio.
            var nfd = new tbnfd
            {
                nfd = new tc_nfd[] {
                    new tc_nfd { numeronfd = "0",
                        codseriedocumento = "7",
                        codnaturezaoperacao = GetCodNaturezaOperacao(),
                        codigocidade = "3",
                        inscricaomunicipalemissor = NFSETransmitir.Prestador.IM,
                        dataemissao = DateTime.Now.ToString("dd/MM/yyyy"),

                        // Tomador
                        razaotomador = NFSETransmitir.Tomador.RazaoSocial,
                        nomefantasiatomador = NFSETransmitir.Tomador.RazaoSocial,
                        enderecotomador = NFSETransmitir.Tomador.Endereco.Logradouro,
                        numeroendereco = NFSETransmitir.Tomador.Endereco.Numero,
                        cidadetomador = NFSETransmitir.Tomador.Endereco.DescricaoMunicipio,
                        estadotomador = NFSETransmitir.Tomador.Endereco.UF,
                        paistomador = "brasil",
                        fonetomador = NFSETransmitir.Tomador.Telefone,
                        faxtomador = "0",
                        ceptomador = NFSETransmitir.Tomador.Endereco.CEP.GetNumber(),
                        bairrotomador = NFSETransmitir.Tomador.Endereco.Bairro,
                        emailtomador = NFSETransmitir.Tomador.Email,
                        cpfcnpjtomador = NFSETransmitir.Tomador.CPFCNPJ,
                        tppessoa = NFSETransmitir.Tomador.CPFCNPJ.Length > 11 ? "J" : "F",
                        inscricaoestadualtomador = NFSETransmitir.Tomador.IE,
                        inscricaomunicipaltomador = NFSETransmitir.Tomador.IM,

                        // Servico                    
                        observacao = NFSETransmitir.Servico.Discriminacao,
                        tbservico = GetTbservico(),
                        pis = NFSETransmitir.Servico.ValorPis.ConvertToString(),
                        cofins = NFSETransmitir.Servico.ValorCofins.ConvertToString(),
                        csll = NFSETransmitir.Servico.ValorCsll.ConvertToString(),
                        irrf = NFSETransmitir.Servico.ValorIr.ConvertToString(),
                        inss = NFSETransmitir.Servico.ValorInss.ConvertToString(),
                        tributadonomunicipio = (NFSETransmitir.NaturezaOperacao != NaturezaOperacao.TributacaoForaMunicipio).ToString().Capitalize(),

                        // RETORNO
                        numerort = NFSETransmitir.Numero,
                        codigoseriert = "7",
                        dataemissaort = NFSETransmitir.DataEmissao.ToString("dd/MM/yyyy")
                    }
                }
            };

            // The order matters here. The signature is computed over the text after the encoding
            // swap, so it can only be spliced in once signing is done.
            Xml = GetXml(nfd, GetSchemas()).Replace("encoding=\"utf-8\"", "encoding=\"iso-8859-1\"");
            var signature = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(Xml), "", Certificado);
            Xml = Xml.Replace("</tbnfd>", signature + "</tbnfd>");

            return getCabecalhoXml(Xml, "nfdEntrada", "nfd");
        }

        /// <summary>
        /// Always sends one service line with quantity 1. Aliquota is multiplied by 100, so 0.05 is
        /// sent as 5,00 under pt-BR formatting.
        /// </summary>
        tc_servico[] GetTbservico()
        {
            return new tc_servico[]
            {
                new tc_servico { 
                    quantidade = "1",
                    descricao = NFSETransmitir.Servico.Discriminacao,
                    codatividade = NFSETransmitir.Servico.ItemListaServico.ToString(),
                    valorunitario = NFSETransmitir.Servico.ValorServico.ConvertToString(),
                    aliquota = (NFSETransmitir.Servico.Aliquota * 100).ConvertToString(),
                    impostoretido = (NFSETransmitir.Servico.IssRetido == Confirmacao.Sim).ToString().Capitalize()
                }
            };
        }
        
        /// <summary>
        /// The payload goes unescaped inside CDATA, so it must not contain the sequence ]]&gt;.
        /// </summary>
        private string getCabecalhoXml(string xml, string tagPai, string tagfilho)
        {
            StringBuilder xmlDados = new StringBuilder();

            xmlDados.Append("<sil:" + tagPai + " xmlns:sil=\"http://webservices.sil.com/\">");
            xmlDados.Append(getXmlSenha());
            xmlDados.Append("<" + tagfilho + ">");
            xmlDados.Append("<![CDATA[" + xml + "]]>");
            xmlDados.Append("</" + tagfilho + ">");
            xmlDados.Append("</sil:" + tagPai + ">");

            return xmlDados.ToString();
        }

        /// <summary>
        /// Only the user is escaped. The hash and the municipality code are inserted as their plain
        /// text.
        /// </summary>
        String getXmlSenha()
        {
            return string.Format("<cpfUsuario>{0}</cpfUsuario>" + "<hashSenha>{1}</hashSenha>" + "<codigoMunicipio>{2}</codigoMunicipio>", SecurityElement.Escape(NFSETransmitir.Usuario), CalcularHashSenha(), NFSETransmitir.Prestador.CodigoMunicipio);

        }

        /// <summary>
        /// Returns the 51x pair when the service municipality is known and equals the provider's,
        /// and the 61x pair otherwise. The even code means ISS is withheld. For example, another
        /// city with IssRetido Sim gives 612.
        /// </summary>
        string GetCodNaturezaOperacao()
        {
            if (NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico != CodigoCidade.SemCodigoIBGE &&
                NFSETransmitir.Servico.CodigoMunicipioPrestacaoServico == NFSETransmitir.Prestador.CodigoMunicipio)
                return NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? "512" : "511";

            return NFSETransmitir.Servico.IssRetido == Confirmacao.Sim ? "612" : "611";
        }

        /// <summary>
        /// Hashes the UTF-8 bytes of Senha with the default algorithm from HashAlgorithm.Create()
        /// and returns Base64. A null Senha makes GetBytes throw.
        /// </summary>
        string CalcularHashSenha()
        {
            var byteSenha = Encoding.UTF8.GetBytes(NFSETransmitir.Senha);
            return Convert.ToBase64String(HashAlgorithm.Create().ComputeHash(byteSenha));
        }

        string[] GetSchemas()
        {
            return new[]
            {
                Properties.Resources.Smarapd_spd_envio,                
                Properties.Resources.Smarapd_spd_saida
            };
        }

        /// <summary>
        /// Queries by receipt, with Protocolo as codrecibo. Unlike send and cancel, this payload is
        /// not signed.
        /// </summary>
        string GetConsultarLoteRpsEnvio()
        {
            var dadosNfd = new tc_nfd_consulta
            {
                recibo = new tc_recibo
                {
                    codrecibo = NFSETransmitir.Protocolo,
                    datahora = "",
                    numeronotas = 1.ToString(),
                    codmunicipio = 3.ToString()
                }
            };

            string xml = GetXml(dadosNfd, GetSchemas());

            return getCabecalhoXml(xml, "nfdSaida", "recibo");          
        }

        /// <summary>
        /// Every value is escaped, so the only &lt;/nfd&gt; is the closing tag. The Replace
        /// therefore inserts the signature exactly once, after the unsigned text has been signed.
        /// </summary>
        string CancelarLoteRpsEnvio(NFSECancelar dados)
        {
            StringBuilder xmlCancelamento = new StringBuilder();
            xmlCancelamento.Append("<nfd><inscricaomunicipalemissor>" + SecurityElement.Escape(Convert.ToString(dados.Prestador.IM)) + "</inscricaomunicipalemissor>");
            xmlCancelamento.Append("<numeronf>" + SecurityElement.Escape(Convert.ToString(dados.Numero)) + "</numeronf>");
            xmlCancelamento.Append("<motivocancelamento>" + SecurityElement.Escape(Convert.ToString(dados.MotivoCancelamento)) + "</motivocancelamento>");
            xmlCancelamento.Append("<datacancelamento>" + DateTime.Now.ToString("dd/MM/yyyy") + "</datacancelamento></nfd>");

            var DigitalSign = XmlUtils.GetSignature(XmlUtils.GetXmlDocument(xmlCancelamento.ToString()), "", Certificado);
            
            return this.getCabecalhoXml(xmlCancelamento.ToString().Replace("</nfd>", DigitalSign + "</nfd>"), "nfdEntradaCancelar", "nfd");
        }

        /// <summary>
        /// Returns the text between the first opening tag and the next closing tag, or empty when
        /// the opening tag is absent. Example:
        /// &lt;r&gt;&lt;codrecibo&gt;42&lt;/codrecibo&gt;&lt;/r&gt; becomes
        /// &lt;codrecibo&gt;42&lt;/codrecibo&gt;&lt;/r&gt;, then &lt;codrecibo&gt;42, then 42. A
        /// missing closing tag makes Remove throw.
        /// </summary>
        string GetValorTag(string xml, string name)
        {
            if(xml != null)
            {
                if (!string.IsNullOrEmpty(xml) && xml.Contains("<" + name + ">"))
                {
                    var valor = xml.Remove(0, xml.IndexOf("<" + name + ">"));
                    valor = valor.Remove(valor.IndexOf("</" + name + ">")).Replace("<" + name + ">", "");

                    return valor;
                }
            }

            return string.Empty;
        }

        /// <summary>
        /// When the reply mentions Erro, it is split on CR and LF, and each line with Erro is added
        /// under keys 1, 2, 3 and so on. A line that has a return element contributes that
        /// element's content. With no errors, the decoded reply is written into Xml as a side
        /// effect.
        /// </summary>
        Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var dic = new Dictionary<string, string>();

            if (webMethodReturn.ToString().StartsWith("Erro") || webMethodReturn.ToString().Contains("Erro"))
            {
                var errors = webMethodReturn.ToString().Split("\n\r".ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
                var i = 1;

                foreach (var item in errors)
                {
                    if (item.Contains("Erro"))
                        dic.Add((i++).ToString(), (item.Contains("return") && item.Contains("/return")) ? GetValorTag(item, "return") : item);
                }
            }

            if (!dic.Any())
            {
                Xml = webMethodReturn.ToString().DecodeToXml();
            }

            return dic;
        }

        /// <summary>
        /// A non-empty EnderecoWsdl wins over GetWsdl. Either result is a base address that
        /// GetWebService extends with a service path.
        /// </summary>
        string GetWsdlConfiguracao()
        {
            return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetWsdl() : ConfiguracaoNFSe.EnderecoWsdl;
        }

        #region Overrides of NotaEletronicaServico

        protected override void InitializeParameters()
        {
            ServiceName = "";
            TrasmitirWebServiceMethodName = "";
            ConsultarWebServiceMethodName = "";
            CancelarWebServiceMethodName = "CancelarNfse";
        }

        protected override string GetWsdl()
        {
            return Ambiente == Ambiente.Producao ? "http://apps.serra.es.gov.br:8080" : "http://apps.serra.es.gov.br:8080";
        }



        /// <summary>
        /// The reply is checked for codrecibo before Protocolo is set. CurrentOperation switches to
        /// Consultar before GetWebService runs, so the query reaches the exit service. The caller
        /// then gets the query reply, or the raw reply when Protocolo stays empty.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            if (webMethodReturn != null && webMethodReturn.ToString().Contains("codrecibo"))
            {
                NFSETransmitir.Protocolo = GetValorTag(webMethodReturn.ToString(), "codrecibo");
            }

            if (!string.IsNullOrEmpty(NFSETransmitir.Protocolo))
            {
                CurrentOperation = Operation.Consultar;
                return GetWebService().ExecuteMethod<object>("", new object[] { GetConsultarLoteRpsEnvio() });
            }

            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            return new object[] { GetXmlEnviarLoteRpsEnvio() };
        }

        /// <summary>
        /// Cancel can run without a prior send, so NFSETransmitir is created if needed. It then
        /// receives the provider and credentials that getXmlSenha reads.
        /// </summary>
        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Prestador = dados.Prestador;
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;

            return new object[] { 
                CancelarLoteRpsEnvio(dados)
            };
        }
      
        /// <summary>
        /// Does the same as cancel, plus the Protocolo that the query sends as its receipt code.
        /// </summary>
        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            if (NFSETransmitir == null) NFSETransmitir = new NFSETransmitir();

            NFSETransmitir.Protocolo = dados.Protocolo;
            NFSETransmitir.Prestador = dados.Prestador;
            NFSETransmitir.Usuario = dados.Usuario;
            NFSETransmitir.Senha = dados.Senha;

            return new object[] { GetConsultarLoteRpsEnvio() };
        }

        /// <summary>
        /// GetMensagensRetorno runs twice, and each run may overwrite Xml. Xml is kept when it is
        /// set and the operation is not Consultar, or when errors were found. Otherwise the raw
        /// reply is used. Any exception returns only the raw reply.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(webMethodReturn),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = !string.IsNullOrEmpty(Xml) && CurrentOperation != Operation.Consultar || GetMensagensRetorno(webMethodReturn).Count > 0 ? Xml : webMethodReturn.ToString(),
                    XmlConsulta = webMethodReturn.ToString()                  
                };
            }
            catch
            {
                return new NFSERetorno()
                {
                    Xml = webMethodReturn.ToString()
                };
            }
        }

        /// <summary>
        /// Transmitir and Cancelar use WSEntrada, and the other operations use WSSaida.
        /// CurrentOperation must therefore be set before this call.
        /// </summary>
        protected override IWebService GetWebService()
        {      
            string url = CurrentOperation == Operation.Transmitir || CurrentOperation == Operation.Cancelar
                    ? this.GetWsdlConfiguracao() + "/tbw/services/WSEntrada?wsdl"
                    : this.GetWsdlConfiguracao() + "/tbw/services/WSSaida?wsdl";

            return new SoapWebService(url, Certificado);
        }

        #endregion
    }
}
