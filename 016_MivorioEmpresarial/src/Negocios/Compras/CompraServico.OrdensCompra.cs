using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.Negocios.Compras
{
    /// <summary>An item of a purchase order (TBL_COMPRAS_ORDEM_COMPRA_ITENS) as the NF-e import matches it: order, item, material, quantity.</summary>
    public class OrdemCompraItem
    {
        public int CodigoOrdemCompra { get; set; }
        public int CodigoItem { get; set; }
        public int CodigoMercadoria { get; set; }
        public decimal Quantidade { get; set; }
        public decimal ValorUnitario { get; set; }
    }

    /// <summary>The purchase orders an entry invoice takes in (TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA) and their status (CD_STATUS).</summary>
    public partial class CompraServico
    {
        internal const string SqlItensOrdens =
            "SELECT CD_ORDEM_COMPRA AS CodigoOrdemCompra, CD_ITEM AS CodigoItem, CD_MATERIAL AS CodigoMercadoria, ISNULL(NR_QUANTIDADE, 0) AS Quantidade, ISNULL(VL_UNITARIO, 0) AS ValorUnitario FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE CD_ORDEM_COMPRA IN ";

        internal static string ListaCodigos(IEnumerable<int> codigos) => "(" + string.Join(",", codigos.Select(c => c.ToString()).DefaultIfEmpty("0")) + ")";

        public List<OrdemCompraItem> BuscarItensOrdensCompra(List<int> codigosOrdensCompra)
        {
            return _contexto.Query<OrdemCompraItem>(SqlItensOrdens + ListaCodigos(codigosOrdensCompra) + " ORDER BY CD_ORDEM_COMPRA, CD_ITEM").ToList();
        }

        /// <summary>
        /// Links the entry invoice's items to the orders' items of the same material (the quantity still open on the order item, at most
        /// what the entry item has not yet given to another order item), then sets each order's status: finished, or partially finished when consumed partially and some balance is left.
        /// </summary>
        public void ConsumirOrdensCompraEmNotasCompra(int codigoEntrada, List<int> codigosOrdensCompra, bool consumirParcialmente, object lancamentosTemporarios)
        {
            foreach (var item in BuscarItensOrdensCompra(codigosOrdensCompra))
            {
                var faturado = _contexto.Query<decimal?>("SELECT SUM(NR_QUANTIDADE_FATURADA) FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA WHERE CD_ORDEM_COMPRA = @ordem AND CD_ITEM = @item",
                    new DataParameter("ordem", item.CodigoOrdemCompra), new DataParameter("item", item.CodigoItem)).FirstOrDefault() ?? 0m;
                var entrada = _contexto.Query<ItemEntrada>("SELECT E.CD_ITEM AS CodigoItem, ISNULL(E.NR_QUANTIDADE, 0) - ISNULL((SELECT SUM(V.NR_QUANTIDADE_FATURADA) FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA V " +
                    "WHERE V.CD_LANCAMENTO_ENTRADA = E.CD_ENTRADA AND V.CD_ITEM_ENTRADA = E.CD_ITEM), 0) AS Quantidade FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS E WHERE E.CD_ENTRADA = @entrada AND E.CD_MATERIAL = @material ORDER BY E.CD_ITEM",
                    new DataParameter("entrada", codigoEntrada), new DataParameter("material", item.CodigoMercadoria)).FirstOrDefault(e => e.Quantidade > 0);
                var quantidade = Math.Min(item.Quantidade - faturado, entrada?.Quantidade ?? 0m);
                if (entrada == null || quantidade <= 0)
                    continue;
                _contexto.Execute("INSERT INTO TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA (CD_ORDEM_COMPRA, CD_ITEM, CD_LANCAMENTO_ENTRADA, CD_ITEM_ENTRADA, NR_QUANTIDADE_FATURADA) VALUES (@ordem, @item, @entrada, @itemEntrada, @quantidade)",
                    new DataParameter("ordem", item.CodigoOrdemCompra), new DataParameter("item", item.CodigoItem), new DataParameter("entrada", codigoEntrada),
                    new DataParameter("itemEntrada", entrada.CodigoItem), new DataParameter("quantidade", quantidade));
            }

            foreach (var ordem in codigosOrdensCompra)
                AtualizarStatusOrdem(ordem, consumirParcialmente && SaldoOrdem(ordem) > 0 ? (int)EStatusLancamento.FinalizadoParcial : (int)EStatusLancamento.Finalizado);
        }

        /// <summary>Keeps on the orders the entry's emission date and document number (DT_FATURAMENTO, NR_DOCUMENTO_FATURAMENTO).</summary>
        public void RegistrarDadosFaturamento(List<BD.Tabelas.Compras.OrdemCompra> ordensCompra, DateTime dataFaturamento, int numeroDocumento)
        {
            foreach (var ordem in ordensCompra)
                _contexto.Execute("UPDATE TBL_COMPRAS_ORDEM_COMPRA SET DT_FATURAMENTO = @data, NR_DOCUMENTO_FATURAMENTO = @documento WHERE CD_ORDEM_COMPRA = @ordem",
                    new DataParameter("data", dataFaturamento), new DataParameter("documento", numeroDocumento), new DataParameter("ordem", ordem.CodigoOrdemCompra));
        }

        /// <summary>Sets the orders' status by their balance: the given status (finished when none) once nothing is left, partially finished otherwise.</summary>
        public void AtualizarStatusConformeSaldoOrdemCompra(List<BD.Tabelas.Compras.OrdemCompra> ordensCompra, EStatusLancamento status)
        {
            foreach (var ordem in ordensCompra)
                AtualizarStatusOrdem(ordem.CodigoOrdemCompra, SaldoOrdem(ordem.CodigoOrdemCompra) > 0 ? (int)EStatusLancamento.FinalizadoParcial : (status > 0 ? (int)status : (int)EStatusLancamento.Finalizado));
        }

        /// <summary>Undoes the links of a cancelled entry invoice and reopens its orders.</summary>
        public void CancelarOrdensCompraVinculada(int codigoEntrada)
        {
            var ordens = OrdensDaEntrada(codigoEntrada);
            DesvincularOrdensCompra(codigoEntrada);
            foreach (var ordem in ordens)
                AtualizarStatusOrdem(ordem, (int)EStatusLancamento.EmAberto);
        }

        /// <summary>Removes the links of the entry invoice to its orders' items.</summary>
        public void DesvincularOrdensCompra(int codigoEntrada)
        {
            _contexto.Execute("DELETE FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA WHERE CD_LANCAMENTO_ENTRADA = @entrada", new DataParameter("entrada", codigoEntrada));
        }

        private List<int> OrdensDaEntrada(int codigoEntrada)
        {
            return _contexto.Query<int>("SELECT DISTINCT CD_ORDEM_COMPRA FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA WHERE CD_LANCAMENTO_ENTRADA = @entrada",
                new DataParameter("entrada", codigoEntrada)).ToList();
        }

        private decimal SaldoOrdem(int codigoOrdem)
        {
            return _contexto.Query<decimal?>(
                "SELECT SUM(I.NR_QUANTIDADE - ISNULL((SELECT SUM(V.NR_QUANTIDADE_FATURADA) FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA V WHERE V.CD_ORDEM_COMPRA = I.CD_ORDEM_COMPRA AND V.CD_ITEM = I.CD_ITEM), 0)) " +
                "FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS I WHERE I.CD_ORDEM_COMPRA = @ordem", new DataParameter("ordem", codigoOrdem)).FirstOrDefault() ?? 0m;
        }

        private void AtualizarStatusOrdem(int codigoOrdem, int status)
        {
            _contexto.Execute("UPDATE TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = @status WHERE CD_ORDEM_COMPRA = @ordem", new DataParameter("status", status), new DataParameter("ordem", codigoOrdem));
        }

        private class ItemEntrada
        {
            public int CodigoItem { get; set; }
            public decimal Quantidade { get; set; }
        }
    }
}
