namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>The electronic document's emission kind (tpEmis): 1 normal, 2 offline contingency.</summary>
    public enum ETipoEmissaoDFe
    {
        Normal = 1,
        ContingenciaOffLine = 2
    }
}
