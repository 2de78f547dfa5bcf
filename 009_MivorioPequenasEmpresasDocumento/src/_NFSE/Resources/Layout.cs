// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources
{
    /// <summary>Cliente SOAP 1.1 do provedor: envia ao endereço do ambiente a operação com o cabeçalho (nfseCabecMsg) e a mensagem (nfseDadosMsg).</summary>
    public partial class FeiraDeSantanaWebService : global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.SoapWebService
    {
        public FeiraDeSantanaWebService(global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Operation p0, global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Ambiente p1, global::System.Security.Cryptography.X509Certificates.X509Certificate2 p2)
            : base(p1 == global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Ambiente.Producao
                ? "https://feiradesantanaba.webiss.com.br/servicos/wsnfse/nfseServices.svc?wsdl"
                : "https://feiradesantanaba.webiss.com.br/servicos/wsnfse_homolog/nfseServices.svc?wsdl", p2) { }

        public override T ExecuteMethod<T>(string methodName, params object[] parameters) => base.ExecuteMethod<T>(methodName, Mensagem(methodName, parameters[0], parameters[1]));
    }
}
