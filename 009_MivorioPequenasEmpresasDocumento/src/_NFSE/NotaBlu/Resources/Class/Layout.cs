// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaBlu.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.blumenau.sc.gov.br")]
    public partial class tpInformacoesLote
    {
    }
}
