using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.Entities;
using ConfiguracaoPedido = Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos.ConfiguracaoPedido;
using Pedido = Mivorio.Empresarial.Entities.Pedido;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The sales order (TBL_PEDIDOS) and its items (TBL_PEDIDOS_ITENS) as the order screens change them: volumes,
    /// item notes, item removal, and the quantity discount of the materials' subgroups
    /// (TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE).
    /// </summary>
    public class PedidoServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly BancoContextoBase _contexto;

        public PedidoServico(IRepositorioBase repositorio, BancoContextoBase contexto)
        {
            _repositorio = repositorio;
            _contexto = contexto;
        }

        /// <summary>The order of the code, or null.</summary>
        public Pedido BuscarPedido(int codigoPedido)
        {
            return _contexto.Consultar<Pedido>(
                "SELECT CD_PEDIDO AS Codigo, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, CD_ENTIDADE AS CodigoEntidade, " +
                "CD_FORMA_PAGAMENTO AS CodigoFormaPagamento, NR_QUANTIDADE AS NumeroQuantidade, NR_ORDEM_COMPRA AS NumeroOrdemCompra FROM TBL_PEDIDOS WHERE CD_PEDIDO = @pedido",
                new DataParameter("pedido", codigoPedido)).FirstOrDefault();
        }

        /// <summary>Writes the order's number of volumes.</summary>
        public int AtualizarQuantidadeVolume(int codigoPedido, int codigoEmpresa, int codigoFilial, decimal quantidade)
        {
            return _contexto.Executar("UPDATE TBL_PEDIDOS SET NR_QUANTIDADE = @quantidade WHERE CD_PEDIDO = @pedido AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                new DataParameter("quantidade", quantidade), new DataParameter("pedido", codigoPedido),
                new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial));
        }

        /// <summary>The order settings of the branch (TBL_CONFIGURACOES_PEDIDOS), or null.</summary>
        public ConfiguracaoPedido BuscarConfiguracaoPedido(int codigoEmpresa, int codigoFilial)
        {
            return _contexto.GetTable<ConfiguracaoPedido>().FirstOrDefault(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial);
        }

        /// <summary>Writes the note of the order's item.</summary>
        public int AtualizarObservacaoItem(int codigoItem, int codigoPedido, string observacao)
        {
            return _contexto.Executar("UPDATE TBL_PEDIDOS_ITENS SET DS_OBSERVACAO = @observacao WHERE CD_PEDIDO = @pedido AND CD_ITEM = @item",
                new DataParameter("observacao", observacao), new DataParameter("pedido", codigoPedido), new DataParameter("item", codigoItem));
        }

        /// <summary>Removes the item of the order, then redoes the quantity discount of the material's subgroup for the items left.</summary>
        public void RemoverItemPedido(int codigoPedido, int codigoItem, int codigoMaterial)
        {
            _contexto.Executar("DELETE FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = @pedido AND CD_ITEM = @item AND CD_MATERIAL = @material",
                new DataParameter("pedido", codigoPedido), new DataParameter("item", codigoItem), new DataParameter("material", codigoMaterial));
            ValidarDescontoQuantidadeSubGrupo(codigoPedido, codigoMaterial);
        }

        /// <summary>The instalments of the order, in instalment order.</summary>
        public List<PedidoParcela> ObterPedidoParcelasPorCodigoPedido(int codigoPedido)
        {
            return _contexto.GetTable<PedidoParcela>().Where(x => x.CodigoPedido == codigoPedido).OrderBy(x => x.NumeroParcela).ToList();
        }

        /// <summary>The serial numbers given to the order's item of the material.</summary>
        public List<PedidoItemNumeroSerie> ObterTodosNumeroSeriePedidoItem(int codigoPedido, int codigoMaterial, int codigoItem)
        {
            return _contexto.GetTable<PedidoItemNumeroSerie>()
                            .Where(x => x.CodigoPedido == codigoPedido && x.CodigoMaterial == codigoMaterial && x.CodigoItemPedido == codigoItem)
                            .OrderBy(x => x.CodigoItem).ToList();
        }

        /// <summary>Removes the serial numbers given to the order's item of the material.</summary>
        public int RemoverItensNumeroSeriePedido(int codigoPedido, int codigoItem, int codigoMaterial)
        {
            return _contexto.GetTable<PedidoItemNumeroSerie>()
                            .Where(x => x.CodigoPedido == codigoPedido && x.CodigoItemPedido == codigoItem && x.CodigoMaterial == codigoMaterial).Delete();
        }

        /// <summary>
        /// The quantity discount of the material's subgroup: when the system uses quantity discounts
        /// (TBL_CONFIGURACOES_PADRAO_SISTEMA.X_UTILIZAR_DESCONTO_QUANTIDADE) and the subgroup has ranges, the order's
        /// items of that subgroup take the percentage of the range their summed quantity falls in (none when it
        /// falls in none): PC_DESCONTO, and VL_DESCONTO as that share of quantity times unit price.
        /// </summary>
        public void ValidarDescontoQuantidadeSubGrupo(int codigoPedido, int codigoMaterial)
        {
            if (!UsaDescontoQuantidade())
                return;
            var subgrupo = _contexto.Consultar<int?>("SELECT CD_SUBGRUPO FROM TBL_MATERIAIS WHERE CD_MATERIAL = @material",
                new DataParameter("material", codigoMaterial)).FirstOrDefault();
            if (subgrupo.HasValue)
                AplicarDescontoSubGrupo(codigoPedido, subgrupo.Value);
        }

        /// <summary>Redoes the quantity discount of every subgroup of the order's items.</summary>
        public void RecalcularDescontoQuantidadeSubGrupoItensNota(int codigoPedido)
        {
            if (!UsaDescontoQuantidade())
                return;
            var subgrupos = _contexto.Consultar<int>(
                "SELECT DISTINCT M.CD_SUBGRUPO FROM TBL_PEDIDOS_ITENS I INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL " +
                "WHERE I.CD_PEDIDO = @pedido AND M.CD_SUBGRUPO IS NOT NULL", new DataParameter("pedido", codigoPedido));
            foreach (var subgrupo in subgrupos)
                AplicarDescontoSubGrupo(codigoPedido, subgrupo);
        }

        private bool UsaDescontoQuantidade()
        {
            return _contexto.Consultar<bool?>("SELECT X_UTILIZAR_DESCONTO_QUANTIDADE FROM TBL_CONFIGURACOES_PADRAO_SISTEMA").FirstOrDefault() ?? false;
        }

        private void AplicarDescontoSubGrupo(int codigoPedido, int codigoSubgrupo)
        {
            var faixas = _contexto.Consultar<FaixaDesconto>(
                "SELECT NR_QUANTIDADE AS Inicial, NR_QUANTIDADE_FINAL AS Final, PR_DESCONTO AS Percentual FROM TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE WHERE CD_SUBGRUPO = @subgrupo",
                new DataParameter("subgrupo", codigoSubgrupo));
            if (faixas.Count == 0)
                return;

            var itens = _contexto.Consultar<ItemDesconto>(
                "SELECT I.CD_ITEM AS Item, I.NR_QUANTIDADE AS Quantidade, I.VL_UNITARIO AS ValorUnitario FROM TBL_PEDIDOS_ITENS I " +
                "INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_PEDIDO = @pedido AND M.CD_SUBGRUPO = @subgrupo",
                new DataParameter("pedido", codigoPedido), new DataParameter("subgrupo", codigoSubgrupo));
            var total = itens.Sum(x => x.Quantidade);
            var percentual = faixas.Where(x => x.Inicial <= total && total <= x.Final).Select(x => x.Percentual).DefaultIfEmpty(0m).Max();

            foreach (var item in itens)
                _contexto.Executar("UPDATE TBL_PEDIDOS_ITENS SET PC_DESCONTO = @percentual, VL_DESCONTO = @desconto WHERE CD_PEDIDO = @pedido AND CD_ITEM = @item",
                    new DataParameter("percentual", percentual),
                    new DataParameter("desconto", Math.Round(item.Quantidade * item.ValorUnitario * percentual / 100m, 2, MidpointRounding.AwayFromZero)),
                    new DataParameter("pedido", codigoPedido), new DataParameter("item", item.Item));
        }

        private class FaixaDesconto
        {
            public decimal Inicial { get; set; }
            public decimal Final { get; set; }
            public decimal Percentual { get; set; }
        }

        private class ItemDesconto
        {
            public int Item { get; set; }
            public decimal Quantidade { get; set; }
            public decimal ValorUnitario { get; set; }
        }
    }
}
