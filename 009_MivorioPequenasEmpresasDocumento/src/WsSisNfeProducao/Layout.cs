// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsSisNfeProducao
{
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "WebService", Namespace = "http://tempuri.org/")]
    public partial class WebService : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        /// <summary>
        /// GerarNota is sent as a wrapped document-literal SOAP call: p0 goes inside a GerarNota
        /// element in the tempuri.org namespace, and the call blocks until the reply arrives.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/GerarNota", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcRetornoNota GerarNota(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcDescricaoRps p0, out global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcEstruturaDescricaoErros[] DescricaoErros)
        {
            // Invoke returns the reply's return value first, then each out parameter in declared
            // order, so results holds the tcRetornoNota at index 0 and the error list at index 1.
            var results = Invoke("GerarNota", new object[] { p0 });
            // The out parameter is assigned before the return, as C# requires; if the reply is a
            // SOAP fault, Invoke throws and this line is not reached.
            DescricaoErros = (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcEstruturaDescricaoErros[])results[1];
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcRetornoNota)results[0];
        }
        /// <summary>
        /// CancelarNota works the same way, sending a tcDadosCancelaNota and reading the same
        /// two-part reply.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CancelarNota", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcRetornoNota CancelarNota(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcDadosCancelaNota p0, out global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcEstruturaDescricaoErros[] DescricaoErros)
        {
            var results = Invoke("CancelarNota", new object[] { p0 });
            DescricaoErros = (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcEstruturaDescricaoErros[])results[1];
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcRetornoNota)results[0];
        }
        /// <summary>
        /// Unlike the other two calls, this one sends two parts, p0 then p1, and returns
        /// tcDadosNota instead of tcRetornoNota.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/ConsultarNotaPrestador", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcDadosNota ConsultarNotaPrestador(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcDadosPrestador p0, int p1, out global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcEstruturaDescricaoErros[] DescricaoErros)
        {
            // The argument order in the array must match the method's parameters, because Invoke
            // maps them by position onto the request elements.
            var results = Invoke("ConsultarNotaPrestador", new object[] { p0, p1 });
            // The reply layout matches the calls above: index 1 is the error list, even though two
            // arguments were sent.
            DescricaoErros = (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcEstruturaDescricaoErros[])results[1];
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe.tcDadosNota)results[0];
        }
    }
}
