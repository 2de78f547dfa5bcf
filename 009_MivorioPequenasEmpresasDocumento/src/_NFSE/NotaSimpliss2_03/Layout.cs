// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03
{
    public partial class Retorno
    {
        public global::System.Collections.Generic.List<global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.MensagemRetorno> Mensagens { get; set; } = new global::System.Collections.Generic.List<global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03.Resources.Class.MensagemRetorno>();
        public global::System.DateTime DataHora { get; set; }
        public bool Sucesso { get; set; }
    }
    public partial class RetornoMensagens
    {
    }
}
