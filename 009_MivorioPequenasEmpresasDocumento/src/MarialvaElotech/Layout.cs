// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.MarialvaElotech
{
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// XmlSerializer fills Item with a ListaMensagemRetorno or a tcRetCancelamento, chosen by
        /// which of the two element names the response carries, so callers test the runtime type
        /// before casting.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("RetCancelamento", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcRetCancelamento))]
        public object Item { get; set; }
    }
    public partial class ConsultarLoteRpsResposta
    {
        /// <summary>
        /// Same pattern: a ListaNfse element becomes a ConsultarLoteRpsRespostaListaNfse, and a
        /// ListaMensagemRetorno element becomes a ListaMensagemRetorno.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaNfse", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ConsultarLoteRpsRespostaListaNfse))]
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ListaMensagemRetorno))]
        public object Item { get; set; }
    }
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "NfsePortSoap11Service", Namespace = "http://tempuri.org/")]
    public partial class NfsePortSoap11Service : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/EnviarLoteRpsSincrono", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.EnviarLoteRpsSincronoResposta EnviarLoteRpsSincrono(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.EnviarLoteRpsSincronoEnvio p0)
        {
            // Invoke serializes p0, posts the envelope to Url and deserializes the reply; a SOAP
            // fault surfaces as an exception from this call.
            var results = Invoke("EnviarLoteRpsSincrono", new object[] { p0 });
            // The first entry of results is the return value, here the Elotech203 response type.
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.EnviarLoteRpsSincronoResposta)results[0];
        }
        /// <summary>
        /// This reply and the ConsultarLoteRps reply use this namespace's types, so the Item
        /// mappings above decide how they are read.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CancelarNfse", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos.MarialvaElotech.CancelarNfseResposta CancelarNfse(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.CancelarNfseEnvio p0)
        {
            // The action name passed to Invoke picks the method whose attributes describe the
            // call.
            var results = Invoke("CancelarNfse", new object[] { p0 });
            // The cast yields CancelarNfseResposta, whose Item holds the messages or the
            // cancellation return.
            return (Mivorio.PequenasEmpresas.DocumentosEletronicos.MarialvaElotech.CancelarNfseResposta)results[0];
        }
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/ConsultarLoteRps", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos.MarialvaElotech.ConsultarLoteRpsResposta ConsultarLoteRps(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ConsultarLoteRpsEnvio p0)
        {
            // p0 carries the ConsultarLoteRpsEnvio request built by the caller.
            var results = Invoke("ConsultarLoteRps", new object[] { p0 });
            // Item on the result is either the note list or the return messages.
            return (Mivorio.PequenasEmpresas.DocumentosEletronicos.MarialvaElotech.ConsultarLoteRpsResposta)results[0];
        }
    }
}
