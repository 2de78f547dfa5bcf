namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>The emission kind of an invoice as the invoice screens keep it (txt_Tipo_NFe): 1 normal.</summary>
    public enum ETipoNfe
    {
        Normal = 1
    }
}
