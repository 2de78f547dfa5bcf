namespace Mivorio.Empresarial.Enumerador
{
    /// <summary>
    /// The document whose service items LancamentoImpostoServico works on: the invoice (0), the order (1)
    /// or the quotation (2), as the screens pass them by number; each screen names its document in its own
    /// way, and each name stands for its document.
    /// </summary>
    public enum TipoLancamentoImpostoServico
    {
        NotaFiscal = 0,
        NotaFaturamento = NotaFiscal,
        Fatura = NotaFiscal,
        Faturamento = NotaFiscal,
        VendaNotaFiscal = NotaFiscal,
        PIS = NotaFiscal,
        Pedido = 1,
        Pedidos = Pedido,
        TabelaPedido = Pedido,
        frmPedido = Pedido,
        Produto = Pedido,
        Servico = Pedido,
        Orcamento = 2,
        TBL_ORCAMENTOS_ITENS = Orcamento,
        EntidadeServico = Orcamento,
    }
}
