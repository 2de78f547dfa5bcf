// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica
{
    public partial class Tbnfd
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources.Nfd Nfd { get; set; }
    }
}
