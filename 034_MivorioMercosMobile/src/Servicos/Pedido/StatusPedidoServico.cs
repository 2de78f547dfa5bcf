/*
 * Sends local order changes to the Mercos API: cancellations, net item prices taken from invoiced
 * notes, invoicing records, and general status changes. AtualizarPedidos is the entry point and
 * runs InstanciarClasses first, because the other private methods use the repositories and
 * services it creates. Status sync shares the cached listaStatusExistentes across orders. It
 * refreshes that cache only through BuscarStatusMercos, which pages through the Mercos status list
 * and creates a missing status before searching again. Inside each loop, an order that fails is
 * logged and skipped. After a successful send, AtualizarBaixaPedido writes the sent status back to
 * the local downloaded-order record.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos;
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.MercosMobile.Api;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Entidades.Pedido;
using Mivorio.MercosMobile.Requisicoes;
using Newtonsoft.Json;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.Empresarial.Repositorio.Faturamentos.Cadastros;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.Empresarial.Repositorio.Interfaces;
using Mivorio.Empresarial.Negocios.ReformaTributaria;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using Mivorio.Empresarial.Negocios;
using Ninject;
using Mivorio.Empresarial.DBO;

namespace Mivorio.MercosMobile.Servicos.Pedido
{
    /// <summary>
    /// Classe de Serviço Pedido
    /// </summary>
    public class StatusPedidoServico : ApiBase
    {
        #region Propriedades
        /// <summary>
        /// The base constructor receives the same tokens and the "v1" version, which the inherited
        /// ExecutarRequisicaoGet/Post calls use for status requests.
        /// </summary>
        private readonly Configuracao _configuracao;
        private readonly BancoContexto _contexto;
        private readonly ExceptionServico _exceptionServico;
        /// <summary>
        /// Taken from the shared singleton and passed only to ReformaTributariaServico when
        /// InstanciarClasses runs.
        /// </summary>
        private IRepositorioBase _repositorio;
        /// <summary>
        /// Cache of Mercos statuses, null until the first BuscaStatusMercos call; it is kept across
        /// orders and across later AtualizarPedidos runs on the same instance.
        /// </summary>
        private List<StatusPedido> listaStatusExistentes;

        /// <summary>
        /// These stay null until InstanciarClasses runs, and every AtualizarPedidos call creates
        /// them again.
        /// </summary>
        private PedidoRepositorio _pedidoRepositorio;
        private BuscaStatusServico _buscaStatusServico;
        private ReformaTributariaServico _reformaTributariaServico;
        private INotaVendaItensRepositorio _notaVendaItensRepositorio;
        private IOutrasNotasEmitidasItensRepositorio _outrasNotasEmitidasItensRepositorio;

        #endregion
        #region Métodos Publicos
        /// <summary>
        /// Método construtor
        /// </summary>
        /// <param name="configuracao"></param>
        /// <param name="contexto"></param>
        public StatusPedidoServico(Configuracao configuracao, BancoContexto contexto) : base(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1")
        {
            _configuracao = configuracao;
            _contexto = contexto;
            _exceptionServico = new ExceptionServico(contexto);
            _repositorio = RepositorioBaseEmpresarial.ObterInstancia;
        }

        /// <summary>
        /// Método Atualizar pedidos
        /// </summary>
        public void AtualizarPedidos()
        {
            InstanciarClasses();

            // If no cancelled status is found, code 0 is used, so the filter then keeps only
            // orders whose local status code is 0.
            var codigoStatusCancelado = _buscaStatusServico.BuscarStatusCancelado()?.Codigo ?? 0;
            var ListaPedidosCancelados = _pedidoRepositorio.QueryPedidosStatusAlteradoMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial).Where(x => x.CodigoStatusEmpresarial == codigoStatusCancelado).ToList();
            var ListaPedidosFaturados = _pedidoRepositorio.BuscarTodosPedidosFaturadosMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial).ToList();
            // All three lists are read before any update, so status writes made by the earlier
            // steps do not change the lists loaded here. This query is the cancellation query
            // without the filter, so cancelled orders are also in this list.
            var listaStatusAlterar = _pedidoRepositorio.QueryPedidosStatusAlteradoMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial).ToList();

            // Order of steps: cancellations, then price updates, then invoicing, then the general
            // status change.
            AtualizarStatusPedidos(ListaPedidosCancelados, EnumIntegracoesUrls.PedidoCancelamento);
            AtualizarPedidosFaturados();
            FaturarPedido(ListaPedidosFaturados);
            AtualizarStatusPedidos(listaStatusAlterar, EnumIntegracoesUrls.PedidoAlterarStatus);
        }

        private void AtualizarPedidosFaturados()
        {
            #region Atualiza Rentabilidade
            // Price changes use API version "v2", unlike the "v1" used for invoicing and statuses.
            var requisicao = new RequisicoesApi<AlterarPedido>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao, "v2");

            var notas = _pedidoRepositorio.BuscarItensNotasFaturadasMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
            var outrasNotas = _pedidoRepositorio.BuscarItensOutrasNotasFaturadasMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            // Sale notes and other notes go through the same routine and differ only in which
            // repository supplies the calculation data for a note code.
            ProcessarAlteracaoPedido(requisicao, notas, (codigoNota) => { return _notaVendaItensRepositorio.ObterTodosDadosCalculoValorItem(codigoNota); });
            ProcessarAlteracaoPedido(requisicao, outrasNotas, (codigoNota) => { return _outrasNotasEmitidasItensRepositorio.ObterTodosDadosCalculoValorItem(codigoNota); });
            #endregion
        }

        /// <summary>
        /// Builds one AlterarPedido per note, holding net unit prices only for items that have
        /// calculation data. A note with no matching item sends nothing.
        /// </summary>
        private void ProcessarAlteracaoPedido(RequisicoesApi<AlterarPedido> requisicao, IEnumerable<Mivorio.Empresarial.Entities.Faturamento.Pedidos.DadosPedidoIntegrado> notas, Func<int, IEnumerable<Mivorio.Empresarial.Entities.Faturamento.DadosCalcularValorItem>> buscaDadosCalculo)
        {
            foreach (var nota in notas)
            {
                try
                {
                var pedido = new AlterarPedido();

                // The order type is set only when the note carries one.
                if (nota.CodigoTipoPedidoIntegrado.HasValue)
                    pedido.TipoPedidoId = nota.CodigoTipoPedidoIntegrado.Value;

                var dadosCalculoValorItem = buscaDadosCalculo(nota.CodigoNota);

                foreach (var item in nota.Itens)
                {
                    // Matches on CodigoItem; if several rows share a code, only the first is used.
                    var dadosItem = dadosCalculoValorItem.FirstOrDefault(x => x.CodigoItem == item.CodigoItem);
                    if (dadosItem != null)
                    {
                        // The item total from the tax calculation is divided by the quantity to
                        // give a net unit price, rounded to 10 decimal places. For example, a
                        // total of 100 for 3 units gives 33.3333333333. A zero quantity makes this
                        // division throw, and the error is logged for that note only.
                        var vlrUnitario = Math.Round(_reformaTributariaServico.CalcularValorItem(dadosItem) / item.Quantidade, 10);

                        pedido.Itens.Add(new AlterarPedidoItem() { Id = item.CodigoItemIntegrado, PrecoLiquido = vlrUnitario });
                    }
                }

                // The order is sent with its integrated code both as the id and as the value
                // passed with the request.
                if (pedido.Itens.Count > 0)
                    requisicao.Alterar(pedido, nota.CodigoPedidoIntegrado, EnumIntegracoesUrls.Pedidos, (int)nota.CodigoPedidoIntegrado);
                }
                catch (Exception ex)
                {
                    // Every failure in the note, whether in data lookup, calculation or sending,
                    // is logged with the integrated order code.
                    InserirLogErro(($"Pedido Url Mercos: {nota.CodigoPedidoIntegrado}. Erro: {ex.Message}"));
                }
            }
        }

        private void FaturarPedido(List<DadosFaturamentoPedidoMercos> listaPedidosFaturados)
        {
            // Invoicing records go to the "v1" invoicing endpoint, one request per order.
            var requesicao = new RequisicoesApi<FaturamentoPedidoIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao, "v1");

            foreach (var item in listaPedidosFaturados)
            {
                try
                {
                    requesicao.Inserir(PopularFaturamentoPedidoIntegracao(item), EnumIntegracoesUrls.PedidoFaturamento, (int)item.CodigoPedidoMercos);
                    // The local status is updated only when Inserir returns without throwing.
                    // Otherwise the record is left as it was and the error is logged.
                    AtualizarBaixaPedido(item.CodigoPedidoEmpresarial, item.CodigoStatusPedidoEmpresarial);
                }
                catch (Exception ex)
                {
                    InserirLogErro(($"Pedido Url Mercos: {item.CodigoPedidoMercos}. Erro: {ex.Message}"));
                }
            }
        }

        private void BuscaStatusMercos(PedidoBaixadoMercos pedido, string status)
        {
            // Replaces the whole shared cache with the list returned by the search.
            listaStatusExistentes = BuscarStatusMercos(pedido, status);
        }

        private void AtualizarStatusPedidos(List<PedidoBaixadoMercos> listaPedidos, EnumIntegracoesUrls urlIntegracao)
        {
            // These are declared outside the loop, so a match from the previous order can remain
            // when the cache is empty. The name check below forces a new search in that case.
            dynamic statusExistente = null;
            string descricaoStatusGlobal = null;
            int codigoStatusGlobal = 0;

            foreach (var pedido in listaPedidos)
            {
                try
                {
                    // Looks up the local status description by code. If no row exists,
                    // FirstOrDefault yields null, the property access throws, and the order is
                    // logged and skipped.
                    var status = _contexto.BuscarTodosRegistros<Empresarial.BD.Tabelas.Faturamento.StatusGlobal>(x => x.Codigo == pedido.CodigoStatusEmpresarial).FirstOrDefault().DescricaoStatus;
                    if (listaStatusExistentes != null && listaStatusExistentes.Count > 0)
                        statusExistente = listaStatusExistentes.FirstOrDefault(x => string.Equals(x.Nome.ToString().Trim(), status.Trim(), StringComparison.OrdinalIgnoreCase));
                    // The comparison here is exact, so a Mercos name that differs from the local
                    // one only in case or spacing also triggers a new search.
                    if (statusExistente == null || statusExistente.Nome != status)
                    {
                        // BuscaStatusMercos creates the status when it is missing, so the lookup
                        // that follows normally finds it.
                        BuscaStatusMercos(pedido, status);
                        statusExistente = listaStatusExistentes.FirstOrDefault(x => string.Equals(x.Nome.ToString().Trim(), status.Trim(), StringComparison.OrdinalIgnoreCase));
                    }
                    if (statusExistente != null)
                    {
                        codigoStatusGlobal = statusExistente.Id;
                    }
                    else
                    {
                        descricaoStatusGlobal = _contexto.BuscarTodosRegistros<Empresarial.BD.Tabelas.Faturamento.StatusGlobal>(x => x.Codigo == pedido.CodigoStatusEmpresarial).FirstOrDefault().DescricaoStatus;
                        // If the status is still missing, it is created through the StatusPedido
                        // URL and searched again. A null result then makes .Id throw, and the
                        // error is logged for this order.
                        InserirStatusPedido(pedido, EnumIntegracoesUrls.StatusPedido, descricaoStatusGlobal, _configuracao.DataInicialSistema);
                        BuscaStatusMercos(pedido, status);
                        statusExistente = listaStatusExistentes.FirstOrDefault(x => string.Equals(x.Nome.ToString().Trim(), status.Trim(), StringComparison.OrdinalIgnoreCase));
                        codigoStatusGlobal = statusExistente.Id;
                    }
                    // For the cancellation URL, AlterarStatusPedido posts to the URL plus the
                    // Mercos order code with no body, so the status id does not affect that
                    // request.
                    AlterarStatusPedido(pedido, urlIntegracao, codigoStatusGlobal, _configuracao.DataInicialSistema);

                    AtualizarBaixaPedido(pedido.CodigoPedidoEmpresarial, pedido.CodigoStatusEmpresarial);
                }
                catch (Exception ex)
                {
                    InserirLogErro(($"Pedido Url Mercos: {pedido.CodigoPedidoMercos}. Erro: {ex.Message}"));
                }
            }
        }

        private void InserirLogErro(string mensagem)
        {
            // Every error is logged with code 0 and the PedidoCancelamento service type, whichever
            // step failed.
            _exceptionServico.InserirLogErro(mensagem, _configuracao, 0, Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.PedidoCancelamento);
        }
        private void AtualizarBaixaPedido(int codigoPedido, int codigoStatus)
        {
            // Load, set and save: only the status code of the downloaded-order record is changed.
            var pedBaixado = _pedidoRepositorio.BuscarPedidoBaixadoMercos(codigoPedido);
            pedBaixado.CodigoStatusEmpresarial = codigoStatus;
            _pedidoRepositorio.AtualizarPedidoBaixadoMercos(pedBaixado);
        }

        private void InstanciarClasses()
        {
            _pedidoRepositorio = new PedidoRepositorio(_contexto);
            _buscaStatusServico = new BuscaStatusServico(_contexto);
            _reformaTributariaServico = new ReformaTributariaServico(_repositorio, _contexto);
            // These two repositories are resolved from the Ninject kernel; the others are created
            // directly with the context.
            _notaVendaItensRepositorio = IoC.Kernel.Get<INotaVendaItensRepositorio>();
            _outrasNotasEmitidasItensRepositorio = IoC.Kernel.Get<IOutrasNotasEmitidasItensRepositorio>();
        }

        /// <summary>
        /// Método Listar Status mercos
        /// </summary>
        /// <param name="pedido"></param>
        /// <param name="statusMercos"></param>
        /// <param name="dataAlteracao"></param>
        /// <returns></returns>
        public List<StatusPedido> BuscarStatusMercos(PedidoBaixadoMercos pedido, string statusMercos = null, DateTime? dataAlteracao = null)
        {
            dynamic statusExistente = null;
            var listaStatusMercos = new List<StatusPedido>();
            var listOfStatusMercos = new List<StatusPedido>();
            do
            {
                // Pages through the status list. While dataAlteracao has a value, only statuses
                // changed after it are requested. For example, a page of 3 statuses makes the next
                // request start from the third one's DataUltimaAlteracao, and an empty or null
                // page ends the loop.
                listOfStatusMercos = JsonConvert.DeserializeObject<List<StatusPedido>>(ExecutarRequisicaoGet($"{EnumIntegracoesUrls.StatusPedido.BuscarDescricaoEnumerador()}" + (dataAlteracao.HasValue ? $"?{EnumIntegracoesUrls.AlteradoApos.BuscarDescricaoEnumerador()}={dataAlteracao}" : "")));
                if (listOfStatusMercos != null && listOfStatusMercos.Count > 0)
                {
                    dataAlteracao = Convert.ToDateTime(listOfStatusMercos.Last().DataUltimaAlteracao);
                    listaStatusMercos.AddRange(listOfStatusMercos);
                }
            } while (listOfStatusMercos != null && listOfStatusMercos.Count > 0);

            // The name match ignores case and surrounding spaces. A null statusMercos, which is
            // the parameter default, makes Trim throw.
            statusExistente = listaStatusMercos.FirstOrDefault(x => string.Equals(x.Nome.ToString().Trim(), statusMercos.Trim(), StringComparison.OrdinalIgnoreCase));
            if (statusExistente != null)
                return listaStatusMercos;
            // When the name is not found, the status is created and the search runs again from the
            // last date seen. The list from that call holds only statuses changed after that date,
            // and the recursion continues until the name appears.
            InserirStatusPedido(pedido, EnumIntegracoesUrls.PedidoAlterarStatus, statusMercos, dataAlteracao);
            return BuscarStatusMercos(pedido, statusMercos, dataAlteracao);
        }

        /// <summary>
        /// Método inserir status pedido
        /// </summary>
        public string InserirStatusPedido(PedidoBaixadoMercos pedido, EnumIntegracoesUrls url, string statusMercos, DateTime? dataAlteracao = null)
        {
            // For the status-change URL, the status name is first posted to the status endpoint.
            // The response is converted to an int, which throws if it is not numeric. That int is
            // then sent as ReservarEstoque to the order URL, with {id} replaced by the Mercos
            // order code.
            if (url == EnumIntegracoesUrls.PedidoAlterarStatus)
            {
                dynamic statusPedido = null;
                statusPedido = new
                {
                    Nome = statusMercos
                };
                statusPedido = new
                {
                    ReservarEstoque = Convert.ToInt32(ExecutarRequisicaoPost($"{EnumIntegracoesUrls.StatusPedido.BuscarDescricaoEnumerador() ?? ""}", statusPedido, pedido.CodigoPedidoEmpresarial)),
                    Observacao = ""
                };
                return ExecutarRequisicaoPost($"{url.BuscarDescricaoEnumerador().Replace("{id}", pedido.CodigoPedidoMercos.ToString())}", statusPedido, pedido.CodigoPedidoEmpresarial);
            }

            // Other URLs get a bodyless post to the URL followed by the Mercos order code.
            return ExecutarRequisicaoPost($"{url.BuscarDescricaoEnumerador()}/{ pedido.CodigoPedidoMercos}");
        }

        /// <summary>
        /// Método alterar status pedido 
        /// </summary>
        public string AlterarStatusPedido(PedidoBaixadoMercos pedido, EnumIntegracoesUrls url, int idStatusMercos, DateTime? dataAlteracao = null)
        {
            // Same request shape as InserirStatusPedido, but the status id is already known, so no
            // status is posted first.
            if (url == EnumIntegracoesUrls.PedidoAlterarStatus)
            {
                dynamic statusPedido = null;
                statusPedido = new
                {
                    ReservarEstoque = idStatusMercos,
                    Observacao = ""
                };
                return ExecutarRequisicaoPost($"{url.BuscarDescricaoEnumerador().Replace("{id}", pedido.CodigoPedidoMercos.ToString())}", statusPedido, pedido.CodigoPedidoEmpresarial);
            }

            return ExecutarRequisicaoPost($"{url.BuscarDescricaoEnumerador()}/{ pedido.CodigoPedidoMercos}");
        }

        /// <summary>
        /// Método de popular a integração do faturamento do pedido
        /// </summary>
        private FaturamentoPedidoIntegracao PopularFaturamentoPedidoIntegracao(DadosFaturamentoPedidoMercos pedido)
        {
            // The invoicing date is sent as day/month/year text. For example, day 5 of month 3
            // becomes "05/03/" followed by the four-digit year.
            return new FaturamentoPedidoIntegracao
            {
                CodigoPedido = pedido.CodigoPedidoMercos,
                DataFaturamentoPedido = pedido.DataFaturamentoPedido.ToString("dd/MM/yyyy"),
                NumeroNotaFiscalVinculadoPedido = pedido.NumeroNotaFiscalVinculadoPedido,
                ValorPedidoFaturado = pedido.ValorPedidoFaturado
            };
        }
        #endregion
    }
}
