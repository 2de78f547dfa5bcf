namespace Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
{
    /// <summary>The sums of a note's items' ICMS values (TBL_NOTAS_EMITIDAS_ITENS).</summary>
    public class DadosIcmsItens
    {
        public decimal ValorTotalIcms { get; set; }
        public decimal ValorTotalIcmsSubstituicao { get; set; }
        public decimal ValorTotalFcp { get; set; }
        public decimal ValorTotalFcpSt { get; set; }
    }
}
