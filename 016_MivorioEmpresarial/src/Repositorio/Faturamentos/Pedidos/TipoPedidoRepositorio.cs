/*
 * Reads and writes order types through the LinqToDB context the constructor receives. Lookups go
 * by code, by description ignoring case and surrounding spaces, or by the sales-force service's
 * order type id through the link table. Inserts delegate to the context's helpers, and
 * InserirERetornarId writes the generated key back onto the caller's object.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.Repositorio.Interfaces;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
{
    /// <summary>Order types (TBL_TIPO_PEDIDO) and their links to the sales-force service (TBL_TIPO_PEDIDO_API).</summary>
    public class TipoPedidoRepositorio : ITipoPedidoRepositorio
    {
        private readonly BancoContextoBase _contexto;

        public TipoPedidoRepositorio(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The types marked for the service or already sent to it.</summary>
        public List<TipoPedido> ObterTiposPedidoMercos()
        {
            // The Any subquery is a correlated existence test, so each type appears at most once
            // even when it has several link rows. Types flagged for web orders are listed whether
            // or not they were ever sent. Ordering by code keeps the list stable between calls.
            return _contexto.GetTable<TipoPedido>()
                            .Where(x => x.IntegracaoPedidoWeb || _contexto.GetTable<TipoPedidoIntegracaoApi>().Any(a => a.CodigoTipoPedido == x.CodigoTipoPedido))
                            .OrderBy(x => x.CodigoTipoPedido).ToList();
        }

        public TipoPedido ObterTipoPedidoPorCodigo(int codigoTipoPedido)
        {
            return _contexto.GetTable<TipoPedido>().FirstOrDefault(x => x.CodigoTipoPedido == codigoTipoPedido);
        }

        public TipoPedido ObterTipoPedidoPorNome(string descricao)
        {
            // A null description becomes an empty string. For example, " venda " becomes "VENDA",
            // and the stored side is trimmed and uppercased the same way, so it matches "Venda".
            // When several types share a description, the ordering makes the lowest code win.
            var nome = (descricao ?? "").Trim().ToUpper();
            return _contexto.GetTable<TipoPedido>().Where(x => x.DescricaoTipoPedido.Trim().ToUpper() == nome).OrderBy(x => x.CodigoTipoPedido).FirstOrDefault();
        }

        /// <summary>The type linked to the service's order type of the given id.</summary>
        public TipoPedido ObterTipoPedidoPorIdMercos(int codigoTipoPedidoApi)
        {
            // The join returns the local type, not the link row. It returns null when no link
            // carries that service id or when the linked type no longer exists.
            return (from a in _contexto.GetTable<TipoPedidoIntegracaoApi>()
                    join t in _contexto.GetTable<TipoPedido>() on a.CodigoTipoPedido equals t.CodigoTipoPedido
                    where a.CodigoTipoPedidoApi == codigoTipoPedidoApi
                    select t).FirstOrDefault();
        }

        public int Inserir(TipoPedido tipoPedido)
        {
            // Both insert methods behave the same and return the new code.
            return InserirERetornarId(tipoPedido);
        }

        public int InserirERetornarId(TipoPedido tipoPedido)
        {
            // Writing the key back lets the caller use the same object, for example to create its
            // link rows, without reading the type again.
            tipoPedido.CodigoTipoPedido = _contexto.InserirERetornarId(tipoPedido);
            return tipoPedido.CodigoTipoPedido;
        }

        public int InserirAtualizar(TipoPedido tipoPedido)
        {
            return _contexto.InserirOuAtualizarObjeto(tipoPedido);
        }
    }
}
