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

        /// <summary>The quantity discount of the material's subgroup on the order's items (DescontoQuantidadeSubGrupo).</summary>
        public void ValidarDescontoQuantidadeSubGrupo(int codigoPedido, int codigoMaterial)
        {
            new DescontoQuantidadeSubGrupo(_contexto, "TBL_PEDIDOS_ITENS", "CD_PEDIDO", "PC_DESCONTO").Validar(codigoPedido, codigoMaterial);
        }

        /// <summary>Redoes the quantity discount of every subgroup of the order's items.</summary>
        public void RecalcularDescontoQuantidadeSubGrupoItensNota(int codigoPedido)
        {
            new DescontoQuantidadeSubGrupo(_contexto, "TBL_PEDIDOS_ITENS", "CD_PEDIDO", "PC_DESCONTO").Recalcular(codigoPedido);
        }

        /// <summary>The IRRF of each item of the order, at its nature's rate.</summary>
        public void CalcularIrrfItens(int codigoPedido)
        {
            RetencaoItens.CalcularIrrf(_contexto, "TBL_PEDIDOS_ITENS", "CD_PEDIDO", codigoPedido);
        }
    }
}
