namespace Mivorio.GeradorArquivoTexto
{
    /// <summary>
    /// Side of a field on which CaracterPad fills it up to its width. The layouts write the left
    /// side both as Esquerda and as Esquerdo; both name the same side.
    /// </summary>
    public enum LadoPad
    {
        Direita = 0,
        Esquerda = 1,
        Esquerdo = Esquerda
    }
}
