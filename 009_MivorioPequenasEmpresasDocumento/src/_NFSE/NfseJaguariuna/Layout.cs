// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJaguariuna
{
    public partial class nfe
    {
        [System.Xml.Serialization.XmlElement("notafiscal")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJaguariuna.Resources.Class.nfeNotafiscal[] notafiscal { get; set; }
    }
}
