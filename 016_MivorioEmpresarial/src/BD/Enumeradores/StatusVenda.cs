namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>Status of a PDV sale (CD_STATUS of TBL_PDV); cancelled is 2, as for the other entries.</summary>
    public enum StatusVenda : sbyte
    {
        Cancelada = 2,
        Finalizada = 4
    }
}
