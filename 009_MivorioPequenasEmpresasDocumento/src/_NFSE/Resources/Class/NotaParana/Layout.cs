// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NotaParana
{
    /// <summary>Cliente SOAP 1.1 do provedor (envia o XML no Body com o método como SOAPAction).</summary>
    public partial class SoapTiplanWebService : global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.SoapWebService
    {
        public SoapTiplanWebService(string p0, global::System.Security.Cryptography.X509Certificates.X509Certificate2 p1) : base(p0, p1) { }
    }
}
