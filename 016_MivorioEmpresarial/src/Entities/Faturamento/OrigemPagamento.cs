namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>The kind of document a tax grid, payment or item belongs to.</summary>
    public enum OrigemPagamento
    {
        Pedido = 1,
        Orcamento = 2,
        Faturamento = 3,
        NotaFiscal = 4,
        OutrasNotas = 5,
        OrdemServico = 6,
        PreVenda = 7,
        VendaDuplicata = 8,
        FaturamentoPreVendaSimplificado = 9,
        PedidosBalcao = 10,
        OrcamentoVenda = 11,
        RecebimentoManual = 12,
        TituloCarteiraCobranca = 13,
        VendaParaRevendedor = 14,
        PedidoFaturamento = 15,
        AtendimentoPdv = 16,
        FaturaPagamento = 17,
    }
}
