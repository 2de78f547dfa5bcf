/*
 * Looks up orders through a BancoContextoBase the caller supplies, here with one query: the first
 * order of a given order type.
 */
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Repositorio.Interfaces;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
{
    /// <summary>The orders (TBL_PEDIDOS) on the data context the kernel hands in.</summary>
    public class NovoPedidoRepositorio : INovoPedidoRepositorio
    {
        private readonly BancoContextoBase _contexto;

        public NovoPedidoRepositorio(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public Pedido ObterPedidoPorTipoPedido(int codigoTipoPedido)
        {
            // Ordering by Codigo makes the result the lowest-coded order of that type; null when
            // the type has no orders.
            return _contexto.GetTable<Pedido>().Where(p => p.CodigoTipoPedido == codigoTipoPedido).OrderBy(p => p.Codigo).FirstOrDefault();
        }
    }
}
