// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources
{
    public partial class tc_nfd_consulta
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources.tc_recibo recibo { get; set; }
    }
    public partial class tc_recibo
    {
        public string codrecibo { get; set; }
        public string datahora { get; set; }
        public string numeronotas { get; set; }
        public string codmunicipio { get; set; }
    }
}
