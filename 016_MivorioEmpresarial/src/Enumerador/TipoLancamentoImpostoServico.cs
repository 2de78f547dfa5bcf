namespace Mivorio.Empresarial.Enumerador
{
    /// <summary>
    /// The document whose service items LancamentoImpostoServico works on: the invoice (0), the order (1)
    /// or the quotation (2), as the screens pass them by number.
    /// </summary>
    public enum TipoLancamentoImpostoServico
    {
        NotaFiscal = 0,
        Pedido = 1,
        Orcamento = 2,
    }
}
