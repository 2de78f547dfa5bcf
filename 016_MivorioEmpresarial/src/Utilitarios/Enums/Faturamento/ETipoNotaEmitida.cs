namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>NF-e status of an other note (CD_STATUS_NFE); the members are those the callers name.</summary>
    public enum ETipoNotaEmitida
    {
        Normal = 0,
        Cancelada = 2
    }
}
