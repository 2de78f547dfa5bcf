namespace Mivorio.Empresarial.Utilitarios.Enums.Integracoes
{
    /// <summary>Kinds of pesticide stock movement a note sends to the agronomic-prescription integration (Siga).</summary>
    public enum EOrigemMovimentacaoAgrotoxicoIntegracao
    {
        EntradaAutomatica = 1,
        Devolucao = 2
    }
}
