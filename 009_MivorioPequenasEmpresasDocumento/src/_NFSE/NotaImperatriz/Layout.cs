// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz
{
    public partial class MensagemRetorno
    {
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
        public string Correcao { get; set; }
    }
    public partial class Retorno
    {
        public global::System.DateTime DataHora { get; set; }
        public bool Sucesso { get; set; }
        public global::System.Collections.Generic.List<global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz.MensagemRetorno> Mensagens { get; set; } = new global::System.Collections.Generic.List<global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz.MensagemRetorno>();
    }
    public partial class RetornoMensagens
    {
    }
}
