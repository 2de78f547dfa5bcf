namespace Mivorio.Empresarial.Entities.Faturamento.Orcamento
{
    /// <summary>A quotation (TBL_ORCAMENTOS) as the payment-term rules see it.</summary>
    public class Orcamento : LancamentoFaturamento
    {
        public int CodigoStatusSituacao { get; set; }
    }
}
