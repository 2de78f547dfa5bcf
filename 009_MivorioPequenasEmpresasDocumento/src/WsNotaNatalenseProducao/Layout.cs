// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaNatalenseProducao
{
    public partial class input
    {
        public string nfseCabecMsg { get; set; }
        public dynamic nfseDadosMsg { get; set; }
    }
    public partial class output
    {
        public string outputXML { get; set; }
    }
}
