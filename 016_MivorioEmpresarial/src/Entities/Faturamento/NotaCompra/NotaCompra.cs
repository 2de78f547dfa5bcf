namespace Mivorio.Empresarial.Entities.Faturamento.NotaCompra
{
    /// <summary>A purchase note (TBL_COMPRAS_NOTAFISCAL_ENTRADA) as the payment-term rules see it.</summary>
    public class NotaCompra : LancamentoFaturamento
    {
    }
}
