namespace Mivorio.Empresarial.Entities.Contabilidade.Enumeradores
{
    /// <summary>
    /// How the chart of accounts is sent to Syn for people and suppliers; PlanoContaServico (032) is
    /// given one and keeps it, and no caller names a member yet.
    /// </summary>
    public enum TipoIntegracaoSynPlanoConta
    {
    }
}
