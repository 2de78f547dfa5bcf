// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria
{
    public enum ItemsChoiceType3
    {
        Protocolo,
    }
}
