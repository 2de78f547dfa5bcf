using System.Text;

namespace Mivorio.TEF.Entidades.Eventos
{
    /// <summary>Text for the operator screen; pix and exibirQrCode tell the screen how to show it.</summary>
    public delegate void AtualizarTextoOperadorEvento(string mensagem, bool pix = false, bool exibirQrCode = false);

    /// <summary>Receipt text to print.</summary>
    public delegate void ImprimirEvento(string conteudo);

    /// <summary>The subscriber accepts the card brand by setting confirmacao.Sucesso.</summary>
    public delegate void VerificarBandeiraEvento(string codigoBandeira, ConfirmacaoEvento confirmacao);

    /// <summary>The subscriber writes the chosen option and the typed data back through the ref arguments.</summary>
    public delegate void EntradaValoresEvento(string titulo, string listaOpcoes, ref int opcaoEscolhida,
        ref string dadosDigitados, bool informarDados, int tamanhoMaximo = 0, bool campoData = false);

    /// <summary>Shows a menu or a question; an answer is written back into descricaoRetorno.</summary>
    public delegate void SelecionarOpcaoEvento(string titulo, ref StringBuilder descricaoRetorno, bool exibirCaixaPergunta = false);
}
