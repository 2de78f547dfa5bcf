// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseGiap
{
    public partial class Nfse
    {
        [System.Xml.Serialization.XmlElement("EmissaoNota", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseGiap.Resources.Class.NfseEmissaoNota))]
        public object[] Items { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseGiap.Resources.Class.NfseCancelaNota NotaCancelar { get; set; }
    }
}
