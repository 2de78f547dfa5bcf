using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract
{
    /// <summary>
    /// Base das notas de serviço: o certificado que assina e se comunica, o ambiente e as
    /// configurações do provedor (endereço do WSDL, chave de acesso).
    /// </summary>
    public abstract class NotaEletronica
    {
        protected NotaEletronica(X509Certificate2 certificado, Ambiente ambiente)
        {
            Certificado = certificado;
            Ambiente = ambiente;
        }

        protected NotaEletronica(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao configuracaoNFSe)
            : this(certificado, ambiente)
        {
            ConfiguracaoNFSe = configuracaoNFSe;
        }

        protected X509Certificate2 Certificado { get; }

        protected Ambiente Ambiente { get; }

        protected NFSEConfiguracao ConfiguracaoNFSe { get; }
    }
}
