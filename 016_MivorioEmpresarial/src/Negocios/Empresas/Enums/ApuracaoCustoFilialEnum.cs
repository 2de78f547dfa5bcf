namespace Mivorio.Empresarial.Negocios.Empresas.Enums
{
    /// <summary>The branch's cost calculation regime (TBL_EMPRESAS_FILIAIS.NR_REGIME_APURACAO_CUSTOS).</summary>
    public enum ApuracaoCustoFilialEnum
    {
        Operacional = 0,
        Simplificado = 1,
        Compensatorio = 2,
        Gerencio = 3,
    }
}
