/*
 * Builds the SOAP request bodies for one municipal service-invoice web service and interprets its
 * text replies, as a concrete NotaEletronicaServico. Three private builders write the send, query
 * and cancel payloads with an XmlTextWriter. Each returns the text without its XML declaration,
 * and the matching GetWebMethodParams override hands it on as the only web-method argument.
 * Replies are first stripped of their xsi:type markers so that GetValorTag can find the okk
 * element; its value decides success and error messages. After a successful send, the same
 * instance switches CurrentOperation to Consultar and issues a follow-up query, so the endpoint
 * choice in getWsdlArrecada, the stored urlWsdl and the inherited Xml field all depend on the
 * order of these calls.
 */
#region

using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;

#endregion

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaArrecadaMais.Resources
{
    /// <summary>
    /// Provider-specific implementation whose overrides are called by the base class; the instance
    /// keeps per-operation state in CurrentOperation, Xml and urlWsdl, so one instance should serve
    /// one flow of calls at a time.
    /// </summary>
    internal sealed class NotaArrecadaMais : NotaEletronicaServico
    {
        #region Constructors

        /// <summary>
        /// Only forwards the certificate, environment and configuration to the base; the endpoint
        /// and method names are set later by InitializeParameters.
        /// </summary>
        public NotaArrecadaMais(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao ConfiguracaoNFSe) : base(certificado, ambiente, ConfiguracaoNFSe) { }
        #endregion

        #region Methods
        /// <summary>
        /// Last endpoint picked by getWsdlArrecada; it stays set for the life of the instance, so
        /// an operation outside the switch reuses whatever an earlier call stored.
        /// </summary>
        private string urlWsdl;

        /// <summary>
        /// Returns the configured endpoint when one is present, otherwise the environment default
        /// from GetWsdl; a null ConfiguracaoNFSe is treated the same as an empty address.
        /// </summary>
        private string GetWsdlArrecadaMais()
        {
            return string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetWsdl() : ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// Builds the send payload from NFSETransmitir, which must already be set along with its
        /// Prestador, Tomador, Tomador.Endereco and Servico, since every one of them is
        /// dereferenced while writing. It returns the text and also stores it in Xml for
        /// GetNFSERetorno.
        /// </summary>
        private object GetEnviarLoteRpsEnvio()
        {
            // The writer targets an in-memory buffer; the text is read back only after the writer
            // is closed, because closing flushes any pending output into the buffer.
            var buffer = new MemoryStream();
            var xtw = new XmlTextWriter(buffer, Encoding.UTF8);
            try
            {
                xtw.WriteStartDocument();
                // Every child element carries a string type attribute and the values are written
                // as plain text; the writer escapes characters such as ampersands and angle
                // brackets in user data.
                xtw.WriteStartElement("EnvNfe");
                xtw.WriteAttributeString("SOAP-ENV:encodingStyle", "http://schemas.xmlsoap.org/soap/encoding/");
                xtw.WriteStartElement("usuario");
                xtw.WriteAttributeString("xsi:type", "string");
                xtw.WriteString(NFSETransmitir.Usuario);
                xtw.WriteEndElement();
                xtw.WriteStartElement("pass");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Senha);
                xtw.WriteEndElement();
                xtw.WriteStartElement("prf");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // The prf value is a fixed literal, the same one written by the query and cancel
                // builders.
                xtw.WriteString("44.435.121/0001-31");
                xtw.WriteEndElement();
                xtw.WriteStartElement("usr");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Prestador.CPFCNPJ);
                xtw.WriteEndElement();
                xtw.WriteStartElement("ctr");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // The number passed through SetZerosEsquerda(8) becomes ctr, the key that the
                // follow-up query in GetReturnTrasmitir sends again, so both builders must format
                // it the same way.
                xtw.WriteString(NFSETransmitir.Numero.ToString().SetZerosEsquerda(8));
                xtw.WriteEndElement();
                xtw.WriteStartElement("cnpj");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Tomador.CPFCNPJ);
                xtw.WriteEndElement();
                xtw.WriteStartElement("cnpjn");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Tomador.RazaoSocial);
                xtw.WriteEndElement();
                xtw.WriteStartElement("ie");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // Fields this builder has no data for are still written as empty elements, keeping
                // the complete element list in a fixed order.
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("im");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("lgr");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Tomador.Endereco.Logradouro);
                xtw.WriteEndElement();
                xtw.WriteStartElement("num");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Tomador.Endereco.Numero);
                xtw.WriteEndElement();
                xtw.WriteStartElement("cpl");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("bai");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Tomador.Endereco.Bairro);
                xtw.WriteEndElement();
                xtw.WriteStartElement("cid");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Tomador.Endereco.DescricaoMunicipio);
                xtw.WriteEndElement();
                xtw.WriteStartElement("est");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Tomador.Endereco.UF);
                xtw.WriteEndElement();
                xtw.WriteStartElement("cep");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Tomador.Endereco.CEP);
                xtw.WriteEndElement();
                xtw.WriteStartElement("fon");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("mail");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("dat");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // Dates and amounts here use a parameterless ToString(), so no explicit format or
                // culture is imposed by this code.
                xtw.WriteString(NFSETransmitir.DataEmissao.ToString());
                xtw.WriteEndElement();
                xtw.WriteStartElement("f1n");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f1d");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f1v");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f2n");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f2d");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f2v");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f3n");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f3d");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f3v");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f4n");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f4d");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f4v");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f5n");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f5d");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f5v");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f6n");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f6d");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("f6v");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("item1");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // Only the first service slot is filled: item1, aliq1 and val1 come from Servico,
                // and the numbered slots that follow stay empty.
                xtw.WriteString(NFSETransmitir.Servico.ItemListaServico.SetZerosEsquerda(5));
                xtw.WriteEndElement();
                xtw.WriteStartElement("item2");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("item3");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("aliq1");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Servico.Aliquota.ToString());
                xtw.WriteEndElement();
                xtw.WriteStartElement("aliq2");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("aliq3");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("val1");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Servico.ValorServico.ToString());
                xtw.WriteEndElement();
                xtw.WriteStartElement("val2");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("val3");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("loc");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // loc and ret are fixed literals and are not taken from the invoice data.
                xtw.WriteString("0000");
                xtw.WriteEndElement();
                xtw.WriteStartElement("ret");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("NAO");
                xtw.WriteEndElement();
                xtw.WriteStartElement("txt");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Servico.Discriminacao);
                xtw.WriteEndElement();
                xtw.WriteStartElement("val");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // val and valtrib both repeat ValorServico, the same amount written to val1.
                xtw.WriteString(NFSETransmitir.Servico.ValorServico.ToString());
                xtw.WriteEndElement();
                xtw.WriteStartElement("valtrib");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Servico.ValorServico.ToString());
                xtw.WriteEndElement();
                xtw.WriteStartElement("iss");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(NFSETransmitir.Servico.ValorIss.ToString());
                xtw.WriteEndElement();
                xtw.WriteStartElement("issret");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // ISS and withheld ISS come straight from Servico; no amount is computed in this
                // class.
                xtw.WriteString(NFSETransmitir.Servico.ValorIssRetido.ToString());
                xtw.WriteEndElement();
                xtw.WriteStartElement("desci");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("desco");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("binss");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("birrf");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("bcsll");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("bpis");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("bcofins");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("ainss");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("airrf");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("acsll");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("apis");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("acofins");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("inss");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("irrf");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("csll");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("pis");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("cofins");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("item4");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("item5");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("item6");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("item7");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("item8");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("aliq4");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("aliq5");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("aliq6");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("aliq7");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("aliq8");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("val4");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("val5");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("val6");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("val7");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("val8");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("iteser1");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("iteser2");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("iteser3");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("iteser4");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("iteser5");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("iteser6");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("iteser7");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("iteser8");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("alqser1");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("alqser2");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("alqser3");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("alqser4");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("alqser5");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("alqser6");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("alqser7");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("alqser8");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("valser1");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("valser2");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("valser3");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("valser4");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("valser5");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("valser6");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("valser7");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("valser8");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("paisest");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("ssrecbr");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("ssanexo");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("ssdtini");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                xtw.WriteStartElement("percded");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("");
                xtw.WriteEndElement();
                // Closes the EnvNfe root; the Close call after it flushes the document into the
                // buffer before the buffer is read.
                xtw.WriteEndElement();
                xtw.Close();
            }
            catch (System.Exception)
            {
                // Closes the writer and rethrows the original exception, so a failure while
                // building the payload reaches the caller.
                xtw.Close();
                throw;
            }
            finally
            {
                xtw.Close();
            }

            // MemoryStream.ToArray still returns the bytes after the stream was closed with the
            // writer, so the content can be re-read through a new stream.
            var sr = new StreamReader(new MemoryStream(buffer.ToArray()));
            var text = sr.ReadToEnd();
            sr.Close();
            // Removes the declaration that WriteStartDocument produced, so the element text starts
            // with EnvNfe. The result is kept in Xml, where GetNFSERetorno uses it as the request
            // text when the response is not chosen.
            Xml = text.ToString().Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
            return Xml;
        }

        /// <summary>
        /// Builds the query payload from an NFSEConsultar. It is used both for a direct query and
        /// for the automatic query after a successful send, and tipo is always written as the
        /// literal 2.
        /// </summary>
        private object GetConsultaNfseEnvio(NFSEConsultar dados)
        {
            var buffer = new MemoryStream();
            var xtw = new XmlTextWriter(buffer, Encoding.UTF8);
            try
            {
                xtw.WriteStartDocument();
                xtw.WriteStartElement("ConsultaNfe");
                xtw.WriteAttributeString("SOAP-ENV:encodingStyle", "http://schemas.xmlsoap.org/soap/encoding/");
                xtw.WriteStartElement("usuario");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(dados.Usuario);
                xtw.WriteEndElement();
                xtw.WriteStartElement("pass");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(dados.Senha);
                xtw.WriteEndElement();
                xtw.WriteStartElement("prf");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("44.435.121/0001-31");
                xtw.WriteEndElement();
                xtw.WriteStartElement("usr");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(dados.Prestador.CPFCNPJ);
                xtw.WriteEndElement();
                xtw.WriteStartElement("ctr");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // Lote is formatted with SetZerosEsquerda(8), the same way the send builder
                // formats ctr, so the query refers to the same control number.
                xtw.WriteString(dados.Lote.SetZerosEsquerda(8));
                xtw.WriteEndElement();
                xtw.WriteStartElement("tipo");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("2");
                xtw.WriteEndElement();
                // Closes the root element; the finally block then closes the writer, which flushes
                // the text into the buffer before it is read.
                xtw.WriteEndElement();
            }
            catch (System.Exception)
            {
                xtw.Close();
            }
            finally
            {
                xtw.Close();
            }

            var sr = new StreamReader(new MemoryStream(buffer.ToArray()));
            var text = sr.ReadToEnd();
            sr.Close();
            // Unlike the send builder, this text is returned but not stored in Xml, so the send
            // request kept there survives a follow-up query.
            return text.ToString().Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
        }

        /// <summary>
        /// Builds the cancel payload: the same credentials, prf, usr, ctr and tipo as the query,
        /// followed by an obs element with the cancel reason.
        /// </summary>
        private object GetCancelamentoNfseEnvio(NFSECancelar dados)
        {
            var buffer = new MemoryStream();
            var xtw = new XmlTextWriter(buffer, Encoding.UTF8);
            try
            {
                xtw.WriteStartDocument();
                xtw.WriteStartElement("CancelaNfe");
                xtw.WriteAttributeString("SOAP-ENV:encodingStyle", "http://schemas.xmlsoap.org/soap/encoding/");
                xtw.WriteStartElement("usuario");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(dados.Usuario);
                xtw.WriteEndElement();
                xtw.WriteStartElement("pass");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(dados.Senha);
                xtw.WriteEndElement();
                xtw.WriteStartElement("prf");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("44.435.121/0001-31");
                xtw.WriteEndElement();
                xtw.WriteStartElement("usr");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(dados.Prestador.CPFCNPJ);
                xtw.WriteEndElement();
                xtw.WriteStartElement("ctr");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString(dados.Lote.SetZerosEsquerda(8));
                xtw.WriteEndElement();
                xtw.WriteStartElement("tipo");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                xtw.WriteString("2");
                xtw.WriteEndElement();
                xtw.WriteStartElement("obs");
                xtw.WriteAttributeString("xsi:type", "xsd:string");
                // MotivoCancelamento is written as text, and the writer escapes any markup
                // characters in it.
                xtw.WriteString(dados.MotivoCancelamento);
                xtw.WriteEndElement();
                xtw.WriteEndElement();
            }
            catch (System.Exception)
            {
                xtw.Close();
            }
            finally
            {
                xtw.Close();
            }

            var sr = new StreamReader(new MemoryStream(buffer.ToArray()));
            var text = sr.ReadToEnd();
            sr.Close();
            // Returned without its XML declaration, like the other builders, and not stored in
            // Xml.
            return text.ToString().Replace("<?xml version=\"1.0\" encoding=\"utf-8\"?>", "");
        }

        /// <summary>
        /// Extracts the text between the first &lt;name&gt; and the next &lt;/name&gt;; it matches
        /// only an opening tag with no attributes, which is why replies are passed through
        /// removeTypeString first. Example with name okk and text
        /// &lt;r&gt;&lt;okk&gt;OK&lt;/okk&gt;&lt;/r&gt;: cutting the prefix gives
        /// &lt;okk&gt;OK&lt;/okk&gt;&lt;/r&gt;, cutting from the closing tag gives &lt;okk&gt;OK,
        /// and removing the opening tag leaves OK.
        /// </summary>
        private string GetValorTag(string xml, string name)
        {
            // Null, empty, or a text without the opening tag all yield string.Empty; if the
            // opening tag exists but no closing tag follows, IndexOf returns -1 and Remove throws
            // ArgumentOutOfRangeException.
            if (xml != null)
                if (!string.IsNullOrEmpty(xml) && xml.Contains($"<{name}>"))
                {
                    var valor = xml.Remove(0, xml.IndexOf($"<{name}>"));
                    valor = valor.Remove(valor.IndexOf($"</{name}>")).Replace($"<{name}>", "");
                    return valor;
                }

            return string.Empty;
        }

        /// <summary>
        /// Returns an empty dictionary for success and a single entry under the empty-string key
        /// holding the whole cleaned reply otherwise; GetNFSERetorno checks Count to tell the two
        /// apart.
        /// </summary>
        private Dictionary<string, string> GetMensagensRetorno(object webMethodReturn)
        {
            var mensagens = new Dictionary<string, string>();

            // Adds an entry when the reply has an okk element whose value is not exactly OK, or
            // has no okk element at all. The comparison is case-sensitive and untrimmed, unlike
            // GetRespostaEnvioRps. For Cancelar nothing is added whatever the reply says. Example:
            // <okk>OK</okk> adds nothing, <okk>ERRO</okk> adds one entry, and a reply without okk
            // adds one entry.
            if ((webMethodReturn.ToString().Contains("okk") && !GetValorTag(webMethodReturn.ToString(), "okk").Equals("OK") || !webMethodReturn.ToString().Contains("okk")) && CurrentOperation != Operation.Cancelar) mensagens.Add("", webMethodReturn.ToString());

            return mensagens;
        }

        /// <summary>
        /// Normalises the okk value for the success test in GetReturnTrasmitir, where a reply of
        /// &lt;okk&gt; ok &lt;/okk&gt; also counts as OK; a missing element gives an empty string.
        /// </summary>
        private string GetRespostaEnvioRps(object webMethodReturn)
        {
            return GetValorTag(webMethodReturn.ToString(), "okk").Trim().ToUpper();
        }

        /// <summary>
        /// Picks the endpoint for CurrentOperation and remembers it in urlWsdl; GetWebService calls
        /// this each time, so CurrentOperation must be set before a service is created.
        /// </summary>
        private string getWsdlArrecada()
        {
            // Transmitir, Consultar and Cancelar each overwrite urlWsdl with their own fixed
            // endpoint; any other operation leaves the earlier value in place.
            switch (CurrentOperation)
            {
                case Operation.Transmitir:

                    urlWsdl = @"https://www.arrecadamaiss.com.br:443/issqn/wservice/wsnfeenvia.php";
                    break;

                case Operation.Consultar:
                    urlWsdl = @"https://www.arrecadamaiss.com.br:443/issqn/wservice/wsnfeconsultaxml.php";
                    break;
                case Operation.Cancelar:
                    urlWsdl = @"https://www.arrecadamaiss.com.br:443/issqn/wservice/wsnfecancela.php";
                    break;
            }

            // Uses urlWsdl when set. When it is still empty, the configured EnderecoWsdl is used,
            // and only if that is missing too does it fall back to GetWsdl for the current
            // Ambiente.
            return !string.IsNullOrEmpty(urlWsdl) ? urlWsdl : string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? GetWsdl() : ConfiguracaoNFSe.EnderecoWsdl;
        }

        /// <summary>
        /// Removes every xsi:type="xsd:string" marker and then every space before a closing
        /// bracket. Example: &lt;okk xsi:type="xsd:string"&gt;OK&lt;/okk&gt; becomes &lt;okk
        /// &gt;OK&lt;/okk&gt; and then &lt;okk&gt;OK&lt;/okk&gt;, which GetValorTag can match. The
        /// " &gt;" replacement also applies to any such sequence inside text content.
        /// </summary>
        private object removeTypeString(object webMethodReturn)
        {
            return webMethodReturn.ToString().Replace("xsi:type=\"xsd:string\"", "").Replace(" >", ">");
        }

        #endregion

        #region Class Abstract Implementation

        /// <summary>
        /// Turns a raw reply into an NFSERetorno. XmlConsulta always holds the cleaned reply, and
        /// Protocolo is copied from NFSETransmitir when it exists, otherwise set to an empty
        /// string.
        /// </summary>
        protected override NFSERetorno GetNFSERetorno(object webMethodReturn)
        {
            try
            {
                // Xml becomes the cleaned reply only when there are no messages and either no
                // request was stored or the operation is Consultar, which includes a send that was
                // followed by a successful query. In every other case it keeps the stored request
                // text.
                return new NFSERetorno
                {
                    Mensagens = GetMensagensRetorno(removeTypeString(webMethodReturn)),
                    Protocolo = NFSETransmitir != null ? NFSETransmitir.Protocolo : "",
                    Xml = (string.IsNullOrEmpty(Xml) || CurrentOperation == Operation.Consultar) && GetMensagensRetorno(removeTypeString(webMethodReturn)).Count <= 0 ? removeTypeString(webMethodReturn).ToString() : Xml,
                    XmlConsulta = removeTypeString(webMethodReturn).ToString()
                };
            }
            catch
            {
                // If building the result throws, the raw reply text followed by the stored Xml is
                // returned as Xml, with no messages or protocol.
                return new NFSERetorno() { Xml = webMethodReturn.ToString() + Xml };
            }
        }

        /// <summary>
        /// Decides what a send returns. On OK it immediately queries the same control number and
        /// returns that query reply instead of the send reply.
        /// </summary>
        protected override object GetReturnTrasmitir(object webMethodReturn)
        {
            // The okk value is read from the cleaned reply, then trimmed and upper-cased before
            // being compared with OK.
            if (GetRespostaEnvioRps(removeTypeString(webMethodReturn)) == "OK")
            {
                // The query reuses the send credentials, provider, protocol and number, so the ctr
                // it sends matches the one just submitted.
                var dados = new NFSEConsultar
                {
                    Usuario = NFSETransmitir.Usuario,
                    Senha = NFSETransmitir.Senha,
                    Prestador = NFSETransmitir.Prestador,
                    Protocolo = NFSETransmitir.Protocolo,
                    Lote = NFSETransmitir.Numero,
                };

                // Must run before GetWebService, because getWsdlArrecada chooses the endpoint from
                // CurrentOperation. It also leaves the instance in Consultar, which changes how
                // GetNFSERetorno chooses Xml afterwards.
                CurrentOperation = Operation.Consultar;
                // Creates a new service on the query endpoint and calls the query method with the
                // query payload as the only argument.
                return GetWebService().ExecuteMethod<object>(ConsultarWebServiceMethodName, new[] { GetConsultaNfseEnvio(dados) });
            }
            // Any reply whose okk value is not OK is returned unchanged, without the xsi:type
            // cleanup, and GetNFSERetorno then reports it as a message.
            return webMethodReturn;
        }

        protected override object[] GetWebMethodParamsCancelar(NFSECancelar dados)
        {
            // The cancel web method takes exactly one argument, the payload string.
            return new object[] { GetCancelamentoNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
        {
            // The query web method takes exactly one argument, the payload string, the same shape
            // used by the automatic query after a send.
            return new object[] { GetConsultaNfseEnvio(dados) };
        }

        protected override object[] GetWebMethodParamsTransmitir()
        {
            // Building this argument also stores the send payload in Xml as a side effect.
            return new object[] { GetEnviarLoteRpsEnvio() };
        }

        protected override string GetWsdl()
        {
            // Production gets the send endpoint, and every other Ambiente value gets the
            // homologation endpoint; getWsdlArrecada uses this only when no operation endpoint and
            // no configured address are available.
            return Ambiente == Ambiente.Producao ? @"https://www.arrecadamaiss.com.br:443/issqn/wservice/wsnfeenvia.php" : @"https://www.arrecadamaiss.com.br/issqn/wservice/wsnfe_teste_homologacao.php?wsdl";
        }

        protected override void InitializeParameters()
        {
            // The method names are full endpoint paths ending in the method name, matching the
            // three endpoints chosen in getWsdlArrecada.
            ServiceName = "webservice";
            TrasmitirWebServiceMethodName = "https://www.arrecadamaiss.com.br/issqn/wservice/wsnfeenvia.php/EnvNfe";
            ConsultarWebServiceMethodName = "https://www.arrecadamaiss.com.br/issqn/wservice/wsnfeconsultaxml.php/ConsultaNfe";
            CancelarWebServiceMethodName = "https://www.arrecadamaiss.com.br/issqn/wservice/wsnfecancela.php/CancelaNfe";
        }

        protected override IWebService GetWebService()
        {
            // A new SoapWebService is created on every call, with the endpoint for the current
            // operation and the instance certificate.
            return new SoapWebService(getWsdlArrecada(), Certificado);
        }

        #endregion
    }
}
