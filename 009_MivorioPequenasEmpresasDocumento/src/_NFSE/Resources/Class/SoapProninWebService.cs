using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    /// <summary>Cliente SOAP 1.1 do Pronin: o cabeçalho da mensagem (cabecalho) vai no soap:Header.</summary>
    public class SoapProninWebService : SoapWebService
    {
        public SoapProninWebService(string url, X509Certificate2 certificado, string cabecalho)
            : base(url, certificado)
        {
            Header = cabecalho;
        }
    }
}
