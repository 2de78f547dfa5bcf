namespace Mivorio.Empresarial.Entities.Faturamento.Orcamento
{
    /// <summary>A quotation (TBL_ORCAMENTOS) as the payment-term rules see it.</summary>
    public class Orcamento : LancamentoFaturamento
    {
        public int CodigoStatusSituacao { get; set; }

        /// <summary>The number of volumes on the quotation (NR_QUANTIDADE), copied to the note it generates.</summary>
        public decimal NumeroQuantidade { get; set; }
    }
}
