namespace Mivorio.GeradorArquivoTexto
{
    /// <summary>
    /// Side of a field on which CaracterPad fills it up to its width.
    /// </summary>
    public enum LadoPad
    {
        Direita = 0,
        Esquerda = 1
    }
}
