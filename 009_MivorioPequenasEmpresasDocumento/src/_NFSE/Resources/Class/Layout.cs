// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public partial class IdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public object Tipo { get; set; }
    }
}
