using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Interfaces
{
    /// <summary>Um provedor de NFS-e: transmite, cancela e consulta.</summary>
    public interface INFSE
    {
        NFSERetorno Transmitir(NFSETransmitir dados);

        NFSERetorno Cancelar(NFSECancelar dados);

        NFSERetorno Consultar(NFSEConsultar dados);
    }
}
