namespace Mivorio.Empresarial.Utilitarios.Enums
{
    /// <summary>
    /// Authorisation state of a financial projection (TBL_FINANCEIRO_PROJECOES.CD_STATUS_AUTORIZACAO):
    /// authorising writes 1; pending and rejected entries are the ones listed for a decision.
    /// </summary>
    public enum EStatusAutorizacao
    {
        PENDENTE = 0,
        AUTORIZADO = 1,
        REPROVADO = 2
    }
}
