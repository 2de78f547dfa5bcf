namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores
{
    /// <summary>The integration step an EmpresaEcommerceLogErro row was written by (CD_TIPO_SERVICO).</summary>
    public enum TipoServicoIntegracao
    {
        IntegracaoGeral = 0,
        IntegracaoCategoria = 1,
        Produto = 2,
        EstoqueIntegracao = 3,
        TabelaPreco = 4,
        MercosProduto = 5,
        ProdutoImagem = 6,
        CondicaoPagamento = 7,
        ExportacaoAReceber = 8,
        ExportacaoPromocao = 9,
        IntegracaoApi = 10,
        MotivoBloqueio = 11,
        TabelaPrecoCliente = 12,
        TipoPedidoIntegracao = 13,
        Orcamento = 14,
        MercosNotaFiscal = 15,
        PedidoCancelamento = 16,
    }

    /// <summary>The kind of failure an EmpresaEcommerceLogErro row records (CD_ERRO).</summary>
    public enum Erro
    {
        OutrosMotivos = 99,
    }

    /// <summary>The platform an order or item was downloaded from (NR_PLATAFORMA_INTEGRACAO).</summary>
    public enum ETipoPlataformaIntegracao
    {
        MercosMobile = 1,
    }
}
