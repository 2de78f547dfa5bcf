using System.ComponentModel;

namespace Mivorio.MercosMobile.Requisicoes.Enumeradores
{
    /// <summary>
    /// The Description text is the path segment sent to the service, so editing it changes the
    /// endpoint while renaming a member does not.
    /// </summary>
    public enum EnumIntegracoesUrls
    {
        [Description("alterado_apos")] AlteradoApos,                    // Retorna objetos alterados em uma determinada data.
        [Description("categorias")] Categoria,                          // As categorias de produtos.
        [Description("produtos")] Produto,                              // Os produtos a serem comercializados.
        [Description("tabelas_preco")] TabelaPreco,                     // As tabelas de preço.
        [Description("produtos_tabela_preco")] ProdutoTabelaPreco,      // Os preços dos produtos em cada tabela de preço.
        [Description("configuracoes_icms_st")] ConfiguracoesIcmsSt,     // Configurações do ICMS para cada UF / Produto / Tabela de Preço.
        [Description("imagens_produto")] ImagemProduto,                 // Imagens dos produtos.
        [Description("promocoes")] Promocao,                            // As promoções de produtos.
        [Description("ajustar_estoque")] AjustarEstoque,                // Ajustar Estoque.
        [Description("usuarios")] Usuario,                              // Os usuários/representantes.
        [Description("condicoes_pagamento")] CondicaoPagamento,         // As condições de pagamento.
        [Description("titulos")] Titulos,                               // Os Titulos.
        [Description("clientes")] Cliente,                              // Os clientes. 
        [Description("usuarios_clientes")] ClienteLiberacao,            // Autoriza as visão do cliente.
        /// <summary>
        /// This path builds on the usuarios_clientes path above and is kept separate for searching
        /// an authorization.
        /// </summary>
        [Description("usuarios_clientes/cliente")]                      // Usado para efetuar a busra da autorização.
        BuscarClienteLiberacao,
        [Description("segmentos")] Segmentos,                           // Os segmentos dos clientes.
        [Description("transportadoras")] ClienteTransportadora,       //Lista de transportadoras
        [Description("clientes_condicoes_pagamento")]                   // Lista de condições de pagamento de cada cliente.
        ClienteCondicoesPagamento,
        /// <summary>
        /// The pedidos/tipo, pedidos/cancelar and pedidos/status paths share the pedidos prefix, so
        /// changing that prefix means updating each of these entries.
        /// </summary>
        [Description("pedidos/tipo")] TiposPedido,                      // Tipos de pedido: padrão, ruptura, bonificado, troca e assistência
        [Description("pedidos")] Pedidos,                               // Os pedidos.
        [Description("faturamento")] PedidoFaturamento,                 // Pedido faturado pela Retaguarda.
        [Description("pedidos/cancelar")] PedidoCancelamento,           // Cancela pedido
        /// <summary>
        /// The {id} segment is a placeholder that has to be replaced with the order code before the
        /// request is sent.
        /// </summary>
        [Description("pedidos/{id}/status")]                            // Altero o status do pedido filho.
        PedidoAlterarStatus,
        [Description("pedidos/status")] StatusPedido,                   // Situações do pedido .
        [Description("clientes_tabela_preco")]                          // Retorna a lista de tabelas de preço de cada cliente.
        ClientesTabelaPreco,
        /// <summary>
        /// This is a separate endpoint from ajustar_estoque, so both have to stay.
        /// </summary>
        [Description("ajustar_estoque_em_lote")]                        //Usada quando o estoque utilizado não é o estoque total dos produtos.
        AjustarEstoqueEmLote,
        [Description("motivo_de_bloqueio_de_cliente")]                  // Retorna a lista de motivos de bloqueio de cliente.
        MotivoBloqueioCliente,
        [Description("nota_fiscal")]                                    // Nota fiscal.
        NotaFiscal,
    }
}
