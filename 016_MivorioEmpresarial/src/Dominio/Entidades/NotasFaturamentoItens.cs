namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>An item of a sales invoice (TBL_NOTAS_FATURAMENTO_ITENS) with what its FCP recalculation needs.</summary>
    public class NotasFaturamentoItens
    {
        public int cdLancamento { get; set; }
        public int cdItem { get; set; }
        public int cdMaterial { get; set; }
        public int? cdCme { get; set; }
    }
}
