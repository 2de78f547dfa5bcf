namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// What the screen is doing with the document when it validates the payment term.
    /// </summary>
    public enum OperacaoLancamento
    {
        Inclusao = 1,
    }
}
