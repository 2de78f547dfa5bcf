namespace Mivorio.Empresarial.Negocios.Fcp.Enum
{
    /// <summary>The document whose item the FCP values are written to.</summary>
    public enum OrigemLancamento
    {
        Pedido = 1,
        NotaFaturamento = 2,
        /// <summary>The sales invoice under the name the quote and other-notes screens give it.</summary>
        Faturamento = NotaFaturamento,
        OutrasNotas = 3,
        Orcamento = 4,

        // The screens that build the lot service (LoteServico) name their own origin.
        Sistema,
        Estoque,
        Fracionamento,
        Produtos,
        ControleEstoque,
        Orcamentos_Itens_Lote,
        OrdemProducao,
        OrdemProducaoProduzido,
        Ordem_Servico,
        PedidoVenda,
        PreVenda,
        Requisicao,
        TelaOutrasNotas,
        CompraNfe,
        ContasPagar,
    }
}
