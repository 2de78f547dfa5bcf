/*
 * Loads the records the invoicing code starts from: a quotation or other note chosen by origin, an
 * order with its payment-intermediary columns, and an invoice's product lines. Each read opens and
 * disposes its own data context, except the other-note case, which hands off to
 * OutrasNotasRepositorio.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Entities.Faturamento.Orcamento;
using Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>A sales document by its origin, and the product lines of an invoice.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>The quotation (TBL_ORCAMENTOS) or other note (TBL_NOTAS_EMITIDAS) with the code; null when there is none.</summary>
        public LancamentoFaturamento ObterLancamento(OrigemPagamento origem, int codigoLancamento)
        {
            // Only the quotation and other-note origins are handled; any other OrigemPagamento
            // value, Pedido included, throws NotSupportedException instead of returning null.
            switch (origem)
            {
                case OrigemPagamento.Orcamento:
                    // The quotation is mapped from six columns only, so its other properties keep
                    // their defaults. Returning inside the using disposes the context after
                    // FirstOrDefault has read the row.
                    using (var contexto = new BancoContexto())
                        return contexto.Consultar<Orcamento>(
                            "SELECT CD_ORCAMENTO AS Codigo, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, CD_ENTIDADE AS CodigoEntidade, " +
                            "CD_FORMA_PAGAMENTO AS CodigoFormaPagamento, CD_STATUS_SITUACAO AS CodigoStatusSituacao FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = @codigo",
                            new DataParameter("codigo", codigoLancamento)).FirstOrDefault();
                case OrigemPagamento.OutrasNotas:
                    return new OutrasNotasRepositorio().ObterNotas(codigoLancamento);
                default:
                    throw new NotSupportedException($"Lançamentos da origem {origem} não são lidos por este repositório.");
            }
        }

        /// <summary>The order (TBL_PEDIDOS) with its payment intermediary and intermediary entity, or null.</summary>
        public Entities.Pedido ObterPedido(int codigoPedido)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<Entities.Pedido>(
                    "SELECT CD_PEDIDO AS Codigo, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, CD_INTERMEDIADOR_PAGAMENTO AS CodigoIntermediadorPagamento, " +
                    "CD_ENTIDADE_INTERMEDIADOR AS CodigoEntidadeIntermediador FROM TBL_PEDIDOS WHERE CD_PEDIDO = @pedido",
                    new DataParameter("pedido", codigoPedido)).FirstOrDefault();
        }

        /// <summary>The invoice's product lines (TBL_NOTAS_FATURAMENTO_ITENS), in item order.</summary>
        public List<NotaFiscalItens> ObterItens(int codigoLancamento)
        {
            // Lines are ordered by CD_ITEM and read into a list before the context is disposed; an
            // invoice without items yields an empty list, not null.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscalItens>().Where(i => i.CodigoLancamento == codigoLancamento).OrderBy(i => i.CodigoItem).ToList();
        }
    }
}
