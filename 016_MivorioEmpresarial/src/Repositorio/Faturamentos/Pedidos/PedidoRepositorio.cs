/*
 * Reads and writes sales orders and their items, the branch's order settings, and the rows tying
 * orders, items and order types to the sales-force service, all on the one BancoContextoBase given
 * to the constructor. A downloaded order (PedidoBaixadoMercos) keeps the order's status as last
 * pushed in CodigoStatusEmpresarial; the status and invoicing queries select orders whose current
 * CodigoStatus differs from it, and such a row stays selected until that field is brought to
 * match, which AtualizarPedidoBaixadoMercos can write. The insert methods for orders and items
 * store the generated id on the passed object before returning it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using DadosPedidoIntegrado = Mivorio.Empresarial.Entities.Faturamento.Pedidos.DadosPedidoIntegrado;
using DadosPedidoIntegradoItem = Mivorio.Empresarial.Entities.Faturamento.Pedidos.DadosPedidoIntegradoItem;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
{
    /// <summary>
    /// Sales orders (TBL_PEDIDOS, TBL_PEDIDOS_ITENS), the order settings of a branch, and the orders and
    /// order types linked to the sales-force service.
    /// </summary>
    public partial class PedidoRepositorio
    {
        /// <summary>
        /// Shared with the class's other part, which reads the import rows through it; no method
        /// disposes it, so the caller owns its lifetime.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public PedidoRepositorio(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public ConfiguracaoPedido BuscarConfiguracoesPedidos(int codigoEmpresa, int codigoFilial)
        {
            // Null when the branch has no settings row.
            return _contexto.GetTable<ConfiguracaoPedido>().FirstOrDefault(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial);
        }

        public List<PedidoBaixadoMercos> BuscarTodosPedidoBaixadoMercos(int codigoEmpresa, int codigoFilial)
        {
            // Returns every downloaded order of the branch whatever its status.
            return _contexto.GetTable<PedidoBaixadoMercos>().Where(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial).ToList();
        }

        public PedidoBaixadoMercos BuscarPedidoBaixadoMercos(int codigoPedidoEmpresarial)
        {
            // Matched on the program's order code alone, not on company or branch; null when the
            // order was never downloaded.
            return _contexto.GetTable<PedidoBaixadoMercos>().FirstOrDefault(x => x.CodigoPedidoEmpresarial == codigoPedidoEmpresarial);
        }

        public int AtualizarPedidoBaixadoMercos(PedidoBaixadoMercos pedido)
        {
            return _contexto.Atualizar(pedido);
        }

        /// <summary>
        /// The order of the branch made from the sales-force order with the given number (its internal
        /// note starts "Pedido Mobile: number"), with the service's code of the order when it was recorded.
        /// </summary>
        public DadosPedidoIntegracaoMercos BuscarPedidoIntegracaoMercos(int numeroPedidoMercos, DateTime dataEmissao, int codigoFilial)
        {
            // Example: number 123 gives the prefix "Pedido Mobile: 123".
            var nota = $"Pedido Mobile: {numeroPedidoMercos}";
            // StartsWith runs in SQL and would also let through "Pedido Mobile: 1234" for 123. The
            // second Where runs in memory after the first ToList and keeps only notes equal to the
            // prefix or going on with a space, so 123 matches "Pedido Mobile: 123" and "Pedido
            // Mobile: 123 x" but not "Pedido Mobile: 1234". The dataEmissao argument plays no part
            // in the filter.
            var pedidos = _contexto.GetTable<Pedido>()
                                   .Where(x => x.CodigoFilial == codigoFilial && x.DefinirIntegracaoMercus && x.DescricaoObservacaoInterna.StartsWith(nota))
                                   .Select(x => new { x.Codigo, x.DescricaoObservacaoInterna }).ToList()
                                   .Where(x => x.DescricaoObservacaoInterna == nota || x.DescricaoObservacaoInterna.StartsWith(nota + " "))
                                   .ToList();
            // No matching order gives null rather than an object with zero codes.
            if (pedidos.Count == 0)
                return null;

            // When several orders match, the highest code wins.
            var codigo = pedidos.Max(x => x.Codigo);
            var baixado = BuscarPedidoBaixadoMercos(codigo);
            // CodigoPedidoMercus is 0 when the chosen order has no downloaded-order row.
            return new DadosPedidoIntegracaoMercos { CodigoPedidoEmpresarial = codigo, CodigoPedidoMercus = baixado?.CodigoPedidoMercos ?? 0 };
        }

        /// <summary>Inserts the order; returns its new code.</summary>
        public int InserirPedido(Pedido pedido)
        {
            // The new id is also written onto the passed object, so callers that keep it see the
            // code without using the return value.
            pedido.Codigo = _contexto.InserirERetornarId(pedido);
            return pedido.Codigo;
        }

        public int AtualizarPedido(Pedido pedido)
        {
            return _contexto.Atualizar(pedido);
        }

        /// <summary>The last order inserted for the company and branch.</summary>
        public Pedido BuscarUltimoPedidoInserido(int codigoEmpresa, int codigoFilial)
        {
            // Taken as the highest Codigo of the company and branch; null when they have no
            // orders.
            return _contexto.GetTable<Pedido>().Where(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial).OrderByDescending(x => x.Codigo).FirstOrDefault();
        }

        /// <summary>Inserts the item; returns its id (CD_ID).</summary>
        public int InserirPedidoItem(PedidoItem item)
        {
            // The new CD_ID is written onto the item as well, so a caller can link integration
            // rows to it right away.
            item.CodigoId = _contexto.InserirERetornarId(item);
            return item.CodigoId;
        }

        public int InserirPedidoIntegrado(PedidoBaixadoMercos pedido)
        {
            return _contexto.InserirOuAtualizarObjeto(pedido);
        }

        public int InserirPedidoItemIntegrado(PedidoItemIntegracaoApi item)
        {
            return _contexto.InserirOuAtualizarObjeto(item);
        }

        /// <summary>Recomputes the order's weights and volumes (SP_CALCULA_VOLUMES_PEDIDOS order, company).</summary>
        public void ExecutarProcedureAtualizaPesoEVolume(int codigoEmpresa, int codigoPedido)
        {
            // Parameter names must match the procedure's own, CD_PEDIDO and CD_EMPRESA.
            _contexto.ExecuteProcedure("SP_CALCULA_VOLUMES_PEDIDOS", new DataParameter("CD_PEDIDO", codigoPedido), new DataParameter("CD_EMPRESA", codigoEmpresa));
        }

        public TipoPedidoIntegracaoApi BuscarTiposPedidoIntegracaoApi(int codigoEmpresa, int codigoFilial, int codigoTipoPedido)
        {
            // Null when the order type has no link on that company and branch.
            return _contexto.GetTable<TipoPedidoIntegracaoApi>().FirstOrDefault(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial && x.CodigoTipoPedido == codigoTipoPedido);
        }

        public int InserirTipoPedidoIntegracaoApi(TipoPedidoIntegracaoApi tipo)
        {
            return _contexto.InserirOuAtualizarObjeto(tipo);
        }

        public int AtualizarTipoPedidoIntegracaoApi(TipoPedidoIntegracaoApi tipo)
        {
            return _contexto.Atualizar(tipo);
        }

        /// <summary>
        /// The downloaded orders whose status changed in the program since last pushed: each carries
        /// the order's current status in CodigoStatusEmpresarial.
        /// </summary>
        public List<PedidoBaixadoMercos> QueryPedidosStatusAlteradoMercos(int codigoEmpresa, int codigoFilial)
        {
            // The inner join keeps only downloaded orders whose order still exists. Each result is
            // a new object with the stored row's key and fields, except CodigoStatusEmpresarial,
            // which holds the order's current status in place of the pushed one. Ordered by the
            // service's order code.
            return (from b in _contexto.GetTable<PedidoBaixadoMercos>()
                    join p in _contexto.GetTable<Pedido>() on b.CodigoPedidoEmpresarial equals p.Codigo
                    where b.CodigoEmpresa == codigoEmpresa && b.CodigoFilial == codigoFilial && p.CodigoStatus != b.CodigoStatusEmpresarial
                    orderby b.CodigoPedidoMercos
                    select new PedidoBaixadoMercos
                    {
                        Codigo = b.Codigo,
                        CodigoEmpresa = b.CodigoEmpresa,
                        CodigoFilial = b.CodigoFilial,
                        CodigoPedidoEmpresarial = b.CodigoPedidoEmpresarial,
                        CodigoPedidoMercos = b.CodigoPedidoMercos,
                        CodigoStatusEmpresarial = p.CodigoStatus,
                        DataBaixa = b.DataBaixa,
                        NumeroPlataformaIntegracao = b.NumeroPlataformaIntegracao
                    }).ToList();
        }

        /// <summary>
        /// The downloaded orders invoiced since last pushed (their items were invoiced by an authorized
        /// sales invoice, TBL_PEDIDOS_ITENS.CD_LANCAMENTO_FATURAMENTO, and the order's status changed),
        /// with the invoice's number, date and amount.
        /// </summary>
        public List<DadosFaturamentoPedidoMercos> BuscarTodosPedidosFaturadosMercos(int codigoEmpresa, int codigoFilial)
        {
            // SQL returns one row per invoiced item; items without CodigoLancamentoFaturamento
            // fall out of the inner join to the invoice. The in-memory GroupBy then keeps only the
            // first row of each order, so an order whose items went on two invoices reports one
            // invoice.
            return (from b in _contexto.GetTable<PedidoBaixadoMercos>()
                    join p in _contexto.GetTable<Pedido>() on b.CodigoPedidoEmpresarial equals p.Codigo
                    join i in _contexto.GetTable<PedidoItem>() on p.Codigo equals i.CodigoPedido
                    join n in _contexto.GetTable<NotaFiscal>() on i.CodigoLancamentoFaturamento equals n.Codigo
                    where b.CodigoEmpresa == codigoEmpresa && b.CodigoFilial == codigoFilial && p.CodigoStatus != b.CodigoStatusEmpresarial
                    select new DadosFaturamentoPedidoMercos
                    {
                        // DataFaturamentoPedido falls back to the invoice's DataCadastro when
                        // DataEmissao is null.
                        CodigoPedidoEmpresarial = p.Codigo,
                        CodigoPedidoMercos = b.CodigoPedidoMercos,
                        CodigoStatusPedidoEmpresarial = p.CodigoStatus,
                        DataFaturamentoPedido = n.DataEmissao ?? n.DataCadastro,
                        NumeroNotaFiscalVinculadoPedido = n.NumeroDocumento,
                        ValorPedidoFaturado = n.Valor
                    }).ToList()
                    .GroupBy(x => x.CodigoPedidoEmpresarial).Select(x => x.First()).ToList();
        }

        /// <summary>The sales invoices of downloaded orders, with the items to push their net prices for.</summary>
        public List<DadosPedidoIntegrado> BuscarItensNotasFaturadasMercos(int codigoEmpresa, int codigoFilial)
        {
            // Items with no item link fall out of the inner join, while the order-type link is a
            // left join, so Tipo is null when the order's type has no link on the branch. Only
            // items already invoiced (CodigoLancamentoFaturamento set) are kept.
            var linhas = (from b in _contexto.GetTable<PedidoBaixadoMercos>()
                          join i in _contexto.GetTable<PedidoItem>() on b.CodigoPedidoEmpresarial equals i.CodigoPedido
                          join a in _contexto.GetTable<PedidoItemIntegracaoApi>() on i.CodigoId equals a.CodigoIdItem
                          join p in _contexto.GetTable<Pedido>() on b.CodigoPedidoEmpresarial equals p.Codigo
                          from t in _contexto.GetTable<TipoPedidoIntegracaoApi>().Where(t => t.CodigoTipoPedido == p.CodigoTipoPedido && t.CodigoFilial == b.CodigoFilial).DefaultIfEmpty()
                          where b.CodigoEmpresa == codigoEmpresa && b.CodigoFilial == codigoFilial && i.CodigoLancamentoFaturamento != null
                          select new { Nota = i.CodigoLancamentoFaturamento.Value, b.CodigoPedidoMercos, Tipo = (long?)t.CodigoTipoPedidoApi, i.CodigoItem, Api = a.CodigoIdItemApi, i.ValorQuantidade }).ToList();

            // Groups by invoice and service order together, so an order split over two invoices
            // gives two entries. Example: order 77 with items 1 and 2 on invoice 900 and item 3 on
            // invoice 901 gives (900, items 1 and 2) and (901, item 3). Tipo comes from the first
            // row, which within one group always belongs to the same order.
            return linhas.GroupBy(x => new { x.Nota, x.CodigoPedidoMercos })
                         .Select(g => new DadosPedidoIntegrado
                         {
                             CodigoNota = g.Key.Nota,
                             CodigoPedidoIntegrado = g.Key.CodigoPedidoMercos,
                             CodigoTipoPedidoIntegrado = g.First().Tipo,
                             Itens = g.Select(x => new DadosPedidoIntegradoItem { CodigoItem = x.CodigoItem, CodigoItemIntegrado = (int)x.Api, Quantidade = x.ValorQuantidade }).ToList()
                         }).ToList();
        }

        /// <summary>Other issued invoices of downloaded orders (none are linked to orders in this data layer).</summary>
        public List<DadosPedidoIntegrado> BuscarItensOutrasNotasFaturadasMercos(int codigoEmpresa, int codigoFilial)
        {
            // Returns a new empty list on every call, never null, so callers can iterate the
            // result directly.
            return new List<DadosPedidoIntegrado>();
        }
    }
}
