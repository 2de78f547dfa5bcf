namespace Mivorio.Empresarial.Entities.Financeiro.Enumeradores
{
    /// <summary>
    /// How the branch counts its cash register (TBL_FINANCEIRO_CONFIGURACOES.NR_MODO_CONFERENCIA_CAIXA); 0 (NaoUtiliza)
    /// hides the cash-register controls.
    /// </summary>
    public enum ModoConferenciaCaixa
    {
        NaoUtiliza = 0,
    }
}
