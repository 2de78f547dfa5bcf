// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline.Resources.Class
{
    public partial class NFSE
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline.Resources.Class.IDENTIFICACAO IDENTIFICACAO { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline.Resources.Class.NOTAS NOTAS { get; set; }
    }
    public partial class NOTAS
    {
        [System.Xml.Serialization.XmlElement("NOTA")]
        public global::System.Collections.Generic.List<global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline.NOTA> NOTA { get; set; }
    }
}
