// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica
{
    [System.Xml.Serialization.XmlRoot("tbnfd")]
    public partial class Tbnfd
    {
        [System.Xml.Serialization.XmlElement("nfd")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources.Nfd Nfd { get; set; }
    }
}
