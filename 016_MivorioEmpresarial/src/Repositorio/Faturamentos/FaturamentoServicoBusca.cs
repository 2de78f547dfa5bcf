using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>Sales invoices (TBL_NOTAS_FATURAMENTO) as the sales-force integration (034) sends them.</summary>
    public partial class FaturamentoServicoBusca
    {
        private readonly BancoContextoBase _contexto;

        public FaturamentoServicoBusca(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The authorized or cancelled invoices of downloaded orders (their items were invoiced by the
        /// invoice), each with the downloaded order, the customer's link to the service, and the
        /// invoice's DANFE and link to the service when they exist.
        /// </summary>
        public List<NotaFiscal> ObterNotaFiscalDePedidoMercos()
        {
            var linhas = (from n in _contexto.GetTable<NotaFiscal>()
                          join i in _contexto.GetTable<PedidoItem>() on n.Codigo equals i.CodigoLancamentoFaturamento
                          join b in _contexto.GetTable<PedidoBaixadoMercos>() on i.CodigoPedido equals b.CodigoPedidoEmpresarial
                          where n.Status == EStatusLancamento.Autorizada || n.Status == EStatusLancamento.Cancelado
                          select new { Nota = n, Pedido = b }).ToList();

            var notas = new List<NotaFiscal>();
            foreach (var grupo in linhas.GroupBy(x => x.Nota.Codigo))
            {
                var nota = grupo.First().Nota;
                nota.PedidoMercos = grupo.First().Pedido;
                nota.EntidadeIntegracaoApi = _contexto.GetTable<EntidadeIntegracaoApi>()
                                                      .FirstOrDefault(x => x.CodigoEntidade == nota.CodigoEntidade && x.CodigoFilial == nota.PedidoMercos.CodigoFilial && !x.Excluido);
                nota.NotasFiscaisIntegracoesApi = _contexto.GetTable<NotasFiscaisIntegracoesApi>().FirstOrDefault(x => x.CodigoLancamento == nota.Codigo);
                nota.NotasFiscaisDanfe = _contexto.GetTable<NotasFiscaisDanfe>().FirstOrDefault(x => x.CodigoLancamento == nota.Codigo);
                notas.Add(nota);
            }
            return notas;
        }
    }
}
