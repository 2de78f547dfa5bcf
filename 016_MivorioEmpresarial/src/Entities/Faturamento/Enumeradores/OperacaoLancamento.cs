namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// What the screen is doing with the document when it validates the payment term; the screens
    /// name the inclusion Inclusao, Incluir, Insercao, OperacaoIncluir and Gravar.
    /// </summary>
    public enum OperacaoLancamento
    {
        Inclusao = 1,
        Incluir = Inclusao,
        Insercao = Inclusao,
        OperacaoIncluir = Inclusao,
        Gravar = Inclusao,
    }
}
