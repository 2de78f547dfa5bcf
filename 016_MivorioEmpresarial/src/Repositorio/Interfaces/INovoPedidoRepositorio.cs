using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Interfaces
{
    /// <summary>The orders (TBL_PEDIDOS) the order-type screen checks before deleting a type (resolved from the kernel as NovoPedidoRepositorio).</summary>
    public interface INovoPedidoRepositorio
    {
        /// <summary>An order of the type, or null when no order uses it.</summary>
        Pedido ObterPedidoPorTipoPedido(int codigoTipoPedido);
    }
}
