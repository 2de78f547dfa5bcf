using System.Collections.Generic;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Repositorio.Interfaces
{
    /// <summary>Order types (TBL_TIPO_PEDIDO) and their links to the sales-force service.</summary>
    public interface ITipoPedidoRepositorio
    {
        List<TipoPedido> ObterTiposPedidoMercos();

        TipoPedido ObterTipoPedidoPorCodigo(int codigoTipoPedido);

        TipoPedido ObterTipoPedidoPorNome(string descricao);

        TipoPedido ObterTipoPedidoPorIdMercos(int codigoTipoPedidoApi);

        int Inserir(TipoPedido tipoPedido);

        int InserirERetornarId(TipoPedido tipoPedido);

        int InserirAtualizar(TipoPedido tipoPedido);
    }

    /// <summary>Items of sales invoices, as the values their totals are computed from.</summary>
    public interface INotaVendaItensRepositorio
    {
        IEnumerable<DadosCalcularValorItem> ObterTodosDadosCalculoValorItem(int codigoNota);
    }

    /// <summary>Items of other issued invoices, as the values their totals are computed from.</summary>
    public interface IOutrasNotasEmitidasItensRepositorio
    {
        IEnumerable<DadosCalcularValorItem> ObterTodosDadosCalculoValorItem(int codigoNota);
    }
}
