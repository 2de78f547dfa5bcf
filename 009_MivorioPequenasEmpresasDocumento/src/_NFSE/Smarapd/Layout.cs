// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd
{
    public partial class tbnfd
    {
        [System.Xml.Serialization.XmlElement("nfd")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd.Resources.Class.tc_nfd[] nfd { get; set; }
    }
}
