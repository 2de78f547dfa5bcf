namespace Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
{
    /// <summary>A sales invoice (TBL_NOTAS_FATURAMENTO) as the payment-term rules see it.</summary>
    public partial class NotaFiscal : LancamentoFaturamento
    {
    }
}
