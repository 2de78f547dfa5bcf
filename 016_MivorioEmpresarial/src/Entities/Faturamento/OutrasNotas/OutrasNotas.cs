namespace Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
{
    /// <summary>
    /// An other note (TBL_NOTAS_EMITIDAS, keyed by CD_NOTA) as the payment-term rules, the note import
    /// and the sales-note generation see it: the header values of every sales document, the
    /// salesperson (CD_VENDEDOR), the NF-e key (NR_CHAVE_NFE) and the total (VL_TOTAL).
    /// </summary>
    public class OutrasNotas : LancamentoFaturamento
    {
        public int? CodigoVendedor { get; set; }
        public string ChaveNfe { get; set; }
        public decimal Valor { get; set; }
    }
}
