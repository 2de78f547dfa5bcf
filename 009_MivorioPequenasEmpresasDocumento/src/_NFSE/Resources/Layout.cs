// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources
{
    /// <summary>Cliente SOAP 1.1 do provedor (envia o XML no Body com o método como SOAPAction).</summary>
    public partial class FeiraDeSantanaWebService : global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.SoapWebService
    {
        public FeiraDeSantanaWebService(global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Operation p0, global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Ambiente p1, global::System.Security.Cryptography.X509Certificates.X509Certificate2 p2) : base(null, p2) { }
    }
}
