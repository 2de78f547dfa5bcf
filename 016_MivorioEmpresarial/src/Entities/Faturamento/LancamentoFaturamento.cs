namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>
    /// The header values of a sales document (order, quotation, service order, pre-sale, invoice) that
    /// the payment-term rules read: the screens fill them before validating the document's payment term.
    /// </summary>
    public abstract class LancamentoFaturamento
    {
        public int Codigo { get; set; }
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoEntidade { get; set; }
        public int CodigoFormaPagamento { get; set; }
        public decimal ValorMateriais { get; set; }
        public decimal ValorServicos { get; set; }
        public decimal ValorDesconto { get; set; }
        public decimal PercentualDesconto { get; set; }
    }
}
