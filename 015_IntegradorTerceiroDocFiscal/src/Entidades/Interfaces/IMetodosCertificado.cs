/*
 * Certificate operations exposed to COM as a dual interface, so callers can bind early through the
 * vtable or late through IDispatch. Every operation returns the shared RetornoDTo wrapper.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado;
using System.Runtime.InteropServices;

namespace IntegradorTerceiroDocFiscal.Entidades.Interfaces
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IMetodosCertificado
    {
        RetornoDTo ConsultarCertificado();

        RetornoDTo CadastrarCertificado(CadastroCertificadoDTo cadastroCertificado);

        RetornoDTo AlterarCertificado(CadastroCertificadoDTo cadastroCertificado, string idCertificado);

        RetornoDTo ConsultarCertificadoEspecifico(string idCertificado);

        RetornoDTo DeletarCertificado(string idCertificado);
    }
}
