namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>A sale (TBL_NOTAS_FATURAMENTO) with the salesperson its commission goes to.</summary>
    public class NotasFaturamento
    {
        public int cdLancamento { get; set; }
        public int? cdVendedor { get; set; }
    }
}
