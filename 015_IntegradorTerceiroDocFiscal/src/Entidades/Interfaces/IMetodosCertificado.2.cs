using IntegradorTerceiroDocFiscal.DTos;
using System.Runtime.InteropServices;

namespace IntegradorTerceiroDocFiscal.Entidades.Interfaces
{
    /// <summary>
    /// Dual interface so COM clients can call certificate operations either early- or late-bound.
    /// </summary>
    [ComVisible(true)]
    [InterfaceTypeAttribute(ComInterfaceType.InterfaceIsDual)]
    public interface IMetodosCertificado
    {
        RetornoDTo ConsultarCertificado();
        RetornoDTo CadastrarCertificado(DTos.Certificado.CadastroCertificadoDTo cadastroCertificado);
        /// <summary>
        /// Needs both the new file data and the id of the certificate being replaced.
        /// </summary>
        RetornoDTo AlterarCertificado(DTos.Certificado.CadastroCertificadoDTo cadastroCertificado, string idCertificado);
        RetornoDTo ConsultarCertificadoEspecifico(string idCertificado);
        RetornoDTo DeletarCertificado(string idCertificado);
    }
}
