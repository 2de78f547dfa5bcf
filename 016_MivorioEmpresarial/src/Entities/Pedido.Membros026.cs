namespace Mivorio.Empresarial.Entities
{
    /// <summary>The customer's purchase order number 026 adds to the invoice's notes (TBL_PEDIDOS.NR_ORDEM_COMPRA).</summary>
    public partial class Pedido
    {
        public string NumeroOrdemCompra { get; set; }

        /// <summary>The payment intermediary of the order (CD_INTERMEDIADOR_PAGAMENTO).</summary>
        public int? CodigoIntermediadorPagamento { get; set; }

        /// <summary>The intermediary entity of the order (CD_ENTIDADE_INTERMEDIADOR).</summary>
        public int? CodigoEntidadeIntermediador { get; set; }
    }
}
