/*
 * Lists, for the given purchase orders, their item links to entry invoices whose status is not 4.
 * One SQL query reads each link row. An inner join to the invoice drops links whose invoice row is
 * missing, and left joins bring the order item and its cost centre. A subquery adds the order's
 * earliest instalment due date. The private Vinculo class holds each flat row, which is then
 * mapped to OrdemCompraItemNotaFiscalEntrada with a nested CentroCusto.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD.Tabelas.Compras;

namespace Mivorio.Empresarial.Negocios.Compras
{
    public partial class CompraServico
    {
        /// <summary>
        /// The orders' items already tied to an entry invoice not yet finished (TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA, the entry's CD_STATUS not 4):
        /// with the order's first due date (TBL_COMPRAS_ORDEM_COMPRA_PARCELAS), the item's value and cost centre.
        /// </summary>
        public List<OrdemCompraItemNotaFiscalEntrada> ObterVinculadasOrdensCompraNotaCompra(List<int> codigosOrdensCompra)
        {
            // With codes 12 and 15 the filter reads IN (12,15), and an empty list gives IN (0)
            // through ListaCodigos. An invoice with a null status counts as 0, so it is kept.
            return _contexto.Query<Vinculo>(
                "SELECT V.CD_LANCAMENTO_ENTRADA AS CodigoLancamentoEntrada, V.CD_ORDEM_COMPRA AS CodigoOrdemCompra, V.CD_ITEM AS CodigoItem, " +
                "(SELECT MIN(P.DT_VENCIMENTO) FROM TBL_COMPRAS_ORDEM_COMPRA_PARCELAS P WHERE P.CD_ORDEM_COMPRA = V.CD_ORDEM_COMPRA) AS DataVencimento, " +
                "ISNULL(I.VL_TOTAL, 0) AS ValorItemOrdem, I.CD_CENTRO_CUSTO AS CodigoCentroCusto, C.DS_CENTRO_CUSTO AS DescricaoCentroCusto " +
                "FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA V INNER JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA N ON N.CD_ENTRADA = V.CD_LANCAMENTO_ENTRADA " +
                "LEFT JOIN TBL_COMPRAS_ORDEM_COMPRA_ITENS I ON I.CD_ORDEM_COMPRA = V.CD_ORDEM_COMPRA AND I.CD_ITEM = V.CD_ITEM " +
                "LEFT JOIN TBL_CUSTOS_CENTRO_CUSTOS C ON C.CD_CENTRO_CUSTO = I.CD_CENTRO_CUSTO " +
                "WHERE V.CD_ORDEM_COMPRA IN " + ListaCodigos(codigosOrdensCompra) + " AND ISNULL(N.CD_STATUS, 0) <> @finalizado",
                new DataParameter("finalizado", 4)).ToList()
                .Select(v => new OrdemCompraItemNotaFiscalEntrada
                {
                    CodigoLancamentoEntrada = v.CodigoLancamentoEntrada,
                    CodigoOrdemCompra = v.CodigoOrdemCompra,
                    CodigoItem = v.CodigoItem,
                    DataVencimento = v.DataVencimento,
                    ValorItemOrdem = v.ValorItemOrdem,
                    CentroCusto = new CentroCusto { Codigo = v.CodigoCentroCusto ?? 0, Descricao = v.DescricaoCentroCusto }
                }).ToList();
        }

        /// <summary>
        /// The query's aliases fill this flat row. The nullable fields cover the left joins and the
        /// due-date subquery, which yield NULL when nothing matches.
        /// </summary>
        private class Vinculo
        {
            public int CodigoLancamentoEntrada { get; set; }
            public int CodigoOrdemCompra { get; set; }
            public int CodigoItem { get; set; }
            /// <summary>
            /// Null when the order has no instalments.
            /// </summary>
            public DateTime? DataVencimento { get; set; }
            /// <summary>
            /// ISNULL makes this 0 when the order item row is missing or its total is null.
            /// </summary>
            public decimal ValorItemOrdem { get; set; }
            /// <summary>
            /// Null when the item has no cost centre or no item row; the mapping then turns it into
            /// code 0.
            /// </summary>
            public int? CodigoCentroCusto { get; set; }
            public string DescricaoCentroCusto { get; set; }
        }
    }
}
