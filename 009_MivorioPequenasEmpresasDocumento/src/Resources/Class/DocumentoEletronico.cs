using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class
{
    /// <summary>
    /// Base dos documentos da SEFAZ (NF-e, CT-e, MDF-e): a unidade federativa autorizadora (da),
    /// o certificado e o ambiente.
    /// </summary>
    public abstract class DocumentoEletronico
    {
        protected readonly UnidadeFederativa da;

        protected DocumentoEletronico(UnidadeFederativa unidadeFederativa, X509Certificate2 certificado, Ambiente ambiente)
        {
            da = unidadeFederativa;
            Certificado = certificado;
            Ambiente = ambiente;
        }

        protected X509Certificate2 Certificado { get; }

        protected Ambiente Ambiente { get; }
    }
}
