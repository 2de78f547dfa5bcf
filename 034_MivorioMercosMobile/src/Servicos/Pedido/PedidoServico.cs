/*
 * Imports confirmed Mercos orders, with their items, into the ERP order tables for the configured
 * company and branch. The public BaixarPedido walks the Mercos API by date. It starts from the
 * newest download date on record, or from the system start date when there is none. It drops
 * orders that already have a download record and passes the rest to the per-order import. Each
 * order is checked, inserted and given items, tax nature and taxes, and a link record is written
 * last. Helpers share per-order state through fields. InstanciarClasses must run first, and each
 * order's failure is logged without stopping the batch.
 */
using nMivorio.Tools;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Entities.Integracoes.Mercos;
using Mivorio.Empresarial.Negocios.Cadastros;
using Mivorio.Empresarial.Negocios.Faturamento;
using Mivorio.Empresarial.Negocios.Faturamento.Pedidos;
using Mivorio.Empresarial.Negocios.Fcp;
using Mivorio.Empresarial.Negocios.ReformaTributaria;
using Mivorio.Empresarial.Repositorio.Contabilidade;
using Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa;
using Mivorio.Empresarial.Repositorio.Estoque.Cadastros;
using Mivorio.Empresarial.Repositorio.Faturamentos.Cadastros;
using Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos;
using Mivorio.Empresarial.Repositorio.Financeiro;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.MercosMobile.Entidades.Cliente;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Pedido;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using Mivorio.MercosMobile.Servicos.Pedido.Excecoes;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text;

namespace Mivorio.MercosMobile.Servicos.Pedido
{
    /// <summary>
    /// Works on one configuration, meaning one company and branch with their tokens, and on one
    /// database context. The non-readonly service fields are created by InstanciarClasses, not by
    /// the constructor, so they stay null until BaixarPedido runs.
    /// </summary>
    public class PedidoServico
    {
        private readonly Configuracao _configuracao;
        private readonly BancoContexto _contexto;
        private readonly RequisicoesApi<PedidoIntegracao> _requisicaoPedidoApi;
        private readonly ExceptionServico _exceptionServico;
        private readonly IRepositorioBase _repositorio;
        private readonly TipoPedidoServico _tipoPedidoServico;
        private BuscaEntidadeServico _buscaEntidadeServico;
        private BuscaFinanceiroServico _buscaFinanceiroServico;
        private PedidoRepositorio _pedidoRepositorio;
        private BuscarUsuarioServico _buscarUsuarioServico;
        private BuscaStatusServico _buscaStatusServico;
        private BuscaMaterialServico _buscaMaterialServico;
        private ClienteServico _clienteServico;
        private BuscaMaterialUnidadeServico _buscaMaterialUnidadeServico;
        private PedidoServicoDepreciado _buscaConfiguracaoPedidoServico;
        private BuscaContabilidade _buscarContabilidadeRepositorio;
        private FcpServico _fcpServico;
        private ReformaTributariaServico _reformaTributariaServico;
        private ContabilidadeRepositorio _contabilidadeRepositorio;
        /// <summary>
        /// The code and sequential number of the order being imported, set at the start of each
        /// order and read only when building error messages.
        /// </summary>
        private long? _codigoPedidoMercos;
        private long? _codigoPedidoMercosSequencial;
        /// <summary>
        /// Filled by ValidarVendedor and copied into every item row by PopularPedidoItem, so it
        /// must be set before BaixarItens runs.
        /// </summary>
        private int _codigoVendedor;
        /// <summary>
        /// The ERP order code whose items are being written, set by BaixarItens and read by
        /// PopularPedidoItem.
        /// </summary>
        private int _codigoPedidoEmpresarial;

        public PedidoServico(Configuracao configuracao, BancoContexto contexto)
        {
            _configuracao = configuracao;
            _contexto = contexto;
            _repositorio = RepositorioBaseEmpresarial.ObterInstancia;
            // The API client uses the application and company tokens, the homologation flag and
            // the "v2" API version.
            _requisicaoPedidoApi = new RequisicoesApi<PedidoIntegracao>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v2");
            _exceptionServico = new ExceptionServico(contexto);
            _buscaConfiguracaoPedidoServico = new PedidoServicoDepreciado(contexto);
            _tipoPedidoServico = new TipoPedidoServico(contexto, configuracao);
        }

        /// <summary>
        /// Runs pages of API reads until a page brings five or fewer confirmed orders. Each page
        /// asks for orders changed since ultimoPedido. A full page with nothing new moves the date
        /// one day ahead. A page with more than five confirmed orders moves the date to the newest
        /// download record.
        /// </summary>
        public void BaixarPedido()
        {
            InstanciarClasses();

            // Sorted by CodigoPedidoMercos so that FiltrarPedidosIntegrados can search it.
            var listaPedidosBaixadosMercos = _pedidoRepositorio.BuscarTodosPedidoBaixadoMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial)?.OrderBy(x => x.CodigoPedidoMercos).ToList();
            // The start date is the newest DataBaixa on record with its time of day removed. With
            // no records, the sentinel date is passed, and ValidarDataIntegracao turns it into the
            // system start date.
            var ultimoPedido = ValidarDataIntegracao(listaPedidosBaixadosMercos.Count > 0 ? listaPedidosBaixadosMercos.OrderBy(x => x.DataBaixa).Last().DataBaixa : new DateTime(9999, 12, 01));
            // indexFor is -1 while another page is still wanted. Otherwise it holds the count of
            // confirmed orders on the last page, and PULA_DATA is the count that must be passed to
            // keep going.
            var indexFor = -1;
            const int PULA_DATA = 5;

            // With any download record on file the date part of this test holds, so in practice
            // the loop runs while indexFor is -1 or above 5. For example, a page with 3 confirmed
            // orders sets indexFor to 3 and ends the loop after that page.
            while ((ultimoPedido != DateTime.Now || ultimoPedido == Convert.ToDateTime(_configuracao.DataInicialSistema.ToString("yyyy-MM-dd")) || listaPedidosBaixadosMercos.Count > 0) && (indexFor == -1 || indexFor > PULA_DATA))
            {
                var listaPedidosMercos = _requisicaoPedidoApi.BuscarTodos(EnumIntegracoesUrls.Pedidos, ultimoPedido).ToList();
                // The change time of the last order on the page, or the sentinel date when the
                // page is empty. It is used as the next start date further down.
                var ultimaAtualizacao = listaPedidosMercos.Count() > 0 ? Convert.ToDateTime(listaPedidosMercos.Last().UltimaAlteracao) : new DateTime(9999, 12, 01);
                // Only status "2" is imported. The orders are sorted by Mercos code so they are
                // imported in that order.
                var listaConfirmados = listaPedidosMercos.Where(x => x.Status == "2").OrderBy(x => x.Codigo).ToList();
                // The count is taken before filtering, so confirmed orders that were already
                // imported still count toward reading another page.
                indexFor = listaConfirmados.Count();
                // FiltrarPedidosIntegrados does a binary search on CodigoPedidoMercos, so
                // listaPedidosBaixadosMercos must stay sorted by that code (see the OrderBy where
                // it is loaded). The list is read once and is not refreshed inside the loop.
                listaConfirmados = FiltrarPedidosIntegrados(listaConfirmados, listaPedidosBaixadosMercos);

                BaixarPedido(listaConfirmados);

                // A page of 150 orders with no new confirmed one moves the start date one day
                // forward and resets indexFor. This skips the next check and forces another pass,
                // so a day full of old orders is not read forever.
                if (listaPedidosMercos.Count() == 150 && listaConfirmados.Count() == 0)
                {
                    ultimoPedido = ultimoPedido.AddDays(1);
                    indexFor = -1;
                }

                if (indexFor > PULA_DATA)
                {
                    // Read again after the import, so the newest record can be one written on this
                    // pass.
                    var ultimaBaixaMercos = _pedidoRepositorio.BuscarTodosPedidoBaixadoMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial).OrderBy(x => x.DataBaixa).Last()?.DataBaixa;
                    // If the newest DataBaixa is not later than the current start date, the start
                    // jumps to the last change time on this page. If it is later, the start moves
                    // to it. With no DataBaixa, the start stays the same.
                    ultimoPedido = ultimaBaixaMercos.HasValue && ultimaBaixaMercos <= ultimoPedido ? ultimaAtualizacao : ultimaBaixaMercos ?? ultimoPedido;
                }
            }

            return;
        }

        #region Privados

        /// <summary>
        /// Creates every service and repository on the shared context. BaixarPedido calls it on
        /// each run, so every run uses new instances.
        /// </summary>
        private void InstanciarClasses()
        {
            _buscaEntidadeServico = new BuscaEntidadeServico(_contexto);
            _buscaFinanceiroServico = new BuscaFinanceiroServico(_contexto);
            _pedidoRepositorio = new PedidoRepositorio(_contexto);
            _buscarUsuarioServico = new BuscarUsuarioServico(_contexto);
            _buscaStatusServico = new BuscaStatusServico(_contexto);
            _clienteServico = new ClienteServico(_configuracao, _contexto);
            _buscaMaterialUnidadeServico = new BuscaMaterialUnidadeServico(_contexto);
            _buscaMaterialServico = new BuscaMaterialServico(_contexto);
            _buscarContabilidadeRepositorio = new BuscaContabilidade(_contexto);
            _fcpServico = new FcpServico(_contexto, _configuracao.CodigoFilial, _configuracao.CodigoEmpresa);
            _reformaTributariaServico = new ReformaTributariaServico(_repositorio, _contexto);
            _contabilidadeRepositorio = new ContabilidadeRepositorio(_repositorio);
        }

        /// <summary>
        /// Removes the time of day by formatting to a day string and parsing it back; a value at
        /// 14:30 becomes midnight of the same day. The sentinel date instead yields the configured
        /// system start date at midnight.
        /// </summary>
        private DateTime ValidarDataIntegracao(DateTime data)
        {
            if (data != new DateTime(9999, 12, 01))
                return Convert.ToDateTime(data.ToString("yyyy-MM-dd"));

            return Convert.ToDateTime(_configuracao.DataInicialSistema.ToString("yyyy-MM-dd"));
        }

        /// <summary>
        /// Imports each order in its own try block. A failure, whether a ValidacaoPedidoExcecao
        /// from a check or any other exception, is logged with the order number, and the loop goes
        /// on to the next order.
        /// </summary>
        private void BaixarPedido(List<PedidoIntegracao> listaPedidosMercos)
        {
            foreach (var pedidoMercos in listaPedidosMercos)
            {
                try
                {
                    // Kept in fields so that deeper helpers can name the order in their messages.
                    _codigoPedidoMercos = pedidoMercos.Codigo;
                    _codigoPedidoMercosSequencial = pedidoMercos.Numero;
                    // An order already in the ERP (same Numero, DataEmissao and filial) is not
                    // created again. Only its missing integration link is written, further down.
                    var pedidoIntegrado = _pedidoRepositorio.BuscarPedidoIntegracaoMercos(pedidoMercos.Numero, pedidoMercos.DataEmissao, _configuracao.CodigoFilial);
                    // 0 when the order is not yet in the ERP. It is replaced by the code of the
                    // inserted order below.
                    var codigoPedido = pedidoIntegrado?.CodigoPedidoEmpresarial ?? 0;

                    if (pedidoIntegrado == null)
                    {
                        // The client CNPJ check throws before anything is written. The client and
                        // the order type are downloaded next, because PopularPedido looks both up
                        // through their integration links.
                        ValidarPermissaoBaixarPedido(pedidoMercos.ClienteCnpj, pedidoMercos.Codigo);
                        _clienteServico.BaixarClienteMercos(pedidoMercos);
                        _tipoPedidoServico.BaixarTipoPedido(pedidoMercos.CodigoTipoPedido);
                        codigoPedido = _pedidoRepositorio.InserirPedido(PopularPedido(pedidoMercos));

                        // PopularPedido has already resolved the vendor. This call repeats the
                        // lookup and keeps the result for the item rows.
                        _codigoVendedor = ValidarVendedor(pedidoMercos.CodigoVendedor);
                        BaixarItens(pedidoMercos, codigoPedido, _codigoVendedor);

                        // Runs after the items so that the ERP material descriptions take the
                        // texts sent with this order.
                        AtualizarDadosMaterial(pedidoMercos.Itens);

                        // The weight and volume procedure runs after all items are inserted, since
                        // it works on the stored order.
                        _pedidoRepositorio.ExecutarProcedureAtualizaPesoEVolume(_configuracao.CodigoEmpresa, codigoPedido);
                    }
                    // Also covers an order found in the ERP whose link has a CodigoPedidoMercus of
                    // 0. In that case only the link is written, using the existing ERP code.
                    if (pedidoIntegrado == null || pedidoIntegrado.CodigoPedidoMercus == 0)
                        _pedidoRepositorio.InserirPedidoIntegrado(PopularPedidoBaixadoMercos(pedidoMercos, codigoPedido));
                }
                catch (Exception e)
                {
                    _exceptionServico.InserirLogErro($"Pedido: {pedidoMercos.Numero}. {e.Message}", _configuracao, 0, TipoServicoIntegracao.Orcamento);
                }
            }
        }

        /// <summary>
        /// Fetches all materials named by the items in one call, using the codes resolved by
        /// ValidarTipoCodigoMaterial. Each found material gets the item's description and is saved.
        /// Items whose material is not found are skipped.
        /// </summary>
        private void AtualizarDadosMaterial(List<PedidoItemIntegracao> itemPedidoMercos)
        {
            var listaMateriais = _buscaMaterialServico.BuscarMateriaisContidos(itemPedidoMercos.Select(x => Convert.ToInt32(ValidarTipoCodigoMaterial(x))).ToArray());

            foreach (var materialPedidoMercus in itemPedidoMercos)
            {
                var material = listaMateriais.Where(x => x.Codigo.Equals(Convert.ToInt32(ValidarTipoCodigoMaterial(materialPedidoMercus)))).FirstOrDefault();

                if (material != null)
                {
                    material.Descricao = materialPedidoMercus.DescricaoMaterial;
                    _buscaMaterialServico.AtualizarMaterial(material);
                }
            }
        }

        /// <summary>
        /// Builds the order again through PopularPedido, which repeats every lookup, and gives it
        /// the inserted code. Surcharges can then be added to OutrosValores, and AtualizarPedido
        /// writes the row back after the last item. posicaoItemLista numbers the items that are not
        /// deleted, starting at 1.
        /// </summary>
        private void BaixarItens(PedidoIntegracao pedido, int codigoPedido, int codigoVendedor)
        {
            var posicaoItemLista = 0;
            _codigoPedidoEmpresarial = codigoPedido;
            var pedidoEmpresarial = PopularPedido(pedido);
            pedidoEmpresarial.Codigo = codigoPedido;

            // Items are sorted by the absolute discount amount, largest first. For example, 1 ×
            // 100.00 at -5% gives -5 (absolute value 5), and 2 × 10.00 at 10% gives 2. The first
            // item therefore comes first and is numbered 1.
            foreach (var ItemMercos in pedido.Itens.OrderByDescending(x => Math.Abs((decimal.Round(x.Quantidade * x.ValorTabelaPreco, 7) * (ValidarDescontos(x.DescontosPromocoes, x.DescontosPoliticas, x.DescontosVendedor) / 100)))))
            {
                try
                {
                    // Deleted items are not inserted and take no position number.
                    if (!ItemMercos.Excluido)
                    {
                        posicaoItemLista += 1;
                        // A negative total discount percent means a surcharge. For example, 3 ×
                        // 10.00 with discounts adding up to -10 gives -3, so acrescimo is true.
                        var acrescimo = (decimal.Round((ItemMercos.Quantidade * ItemMercos.ValorTabelaPreco), 7) * (ValidarDescontos(ItemMercos.DescontosPromocoes, ItemMercos.DescontosPoliticas, ItemMercos.DescontosVendedor) / 100)) < 0;
                        var ItemPedido = PopularPedidoItem(pedido, ItemMercos, posicaoItemLista, acrescimo, codigoVendedor);
                        var indexItem = _pedidoRepositorio.InserirPedidoItem(ItemPedido);

                        // Taxes are worked out only after the insert, because
                        // CalcularImpostosPedido reads the stored item by the id returned here.
                        CalcularImpostosPedido(codigoPedido, indexItem);

                        if (acrescimo)
                        {
                            // The surcharge goes into the order's OutrosValores and not into a
                            // discount. It adds up across items.
                            pedidoEmpresarial.OutrosValores += Math.Abs(ItemPedido.ValorOutras);
                        }

                        _pedidoRepositorio.InserirPedidoItemIntegrado(PopularPedidoItemBaixadoMercos(codigoPedido, indexItem, ItemMercos));
                    }
                }
                catch
                {
                    _exceptionServico.InserirLogErro($"Não foi possível importar os itens do pedido {_codigoPedidoMercosSequencial}", _configuracao, 0, TipoServicoIntegracao.Orcamento);
                }
            }

            // Writes back every field that PopularPedido filled, together with the OutrosValores
            // added up above.
            _pedidoRepositorio.AtualizarPedido(pedidoEmpresarial);

            return;
        }

        /// <summary>
        /// Always throws ValidacaoPedidoExcecao. The checks rely on this to stop the current order,
        /// and BaixarPedido catches it and logs the message.
        /// </summary>
        private void TratarErro(string mensagem)
        {
            throw new ValidacaoPedidoExcecao(mensagem);
        }

        /// <summary>
        /// Keeps, in their original order, the orders whose Codigo is not found among the download
        /// records by CodigoPedidoMercos.
        /// </summary>
        private List<PedidoIntegracao> FiltrarPedidosIntegrados(List<PedidoIntegracao> listaPedidosMercos, List<PedidoBaixadoMercos> listaPedidosBaixadosMercos)
        {
            var listaPedidosMercosFiltrada = new List<PedidoIntegracao>();
            listaPedidosMercos.ForEach(x =>
            {
                var pedidoJaBaixado = UtilitarioBusca.PesquisaBinaria(listaPedidosBaixadosMercos, "CodigoPedidoMercos", x.Codigo);
                if (pedidoJaBaixado == null) listaPedidosMercosFiltrada.Add(x);
            });

            return listaPedidosMercosFiltrada;
        }
        /// <summary>
        /// A null or empty CNPJ stops the order with a message about incomplete or inactive client
        /// data.
        /// </summary>
        private void ValidarPermissaoBaixarPedido(string cnpj, int codigoPedidoMercos)
        {
            if (string.IsNullOrEmpty(cnpj))
                TratarErro($"Pedido {codigoPedidoMercos} possui cadastro de cliente incompleto ou inativado, impossivel importar.");
        }

        /// <summary>
        /// The vendor is resolved through the filial's mobile links first, taking the first link
        /// and logging duplicates, then through the user's mobile id. _codigoVendedor is a field
        /// and is reset here, so a lookup that finds nothing fails the vendor check.
        /// </summary>
        private int ValidarVendedor(int codigoVendedorMercos)
        {
            _codigoVendedor = 0;
            var vinculos = _buscarUsuarioServico.BuscarVinculosMobileIdMobileFilial(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, codigoVendedorMercos);

            // A duplicate link is only logged. The import continues with the first link in the
            // list.
            if (vinculos.Count > 1)
            {
                _exceptionServico.InserirLogErro($"Vendedor {codigoVendedorMercos} vinculado a mais de um usuario na filial {_configuracao.CodigoFilial}: {string.Join(", ", vinculos.Select(vinculo => $"{vinculo.CodigoUsuario} - {vinculo.NomeUsuario}"))}. Verifique os vinculos Mercos no cadastro de usuarios.", _configuracao, 0, TipoServicoIntegracao.Orcamento);
            }

            if (vinculos.Count > 0)
                _codigoVendedor = _buscarUsuarioServico.BuscarUsuarioId(vinculos.First().CodigoUsuario)?.CodigoEntidade ?? 0;
            else
            {
                var vendedor = _buscarUsuarioServico.BuscarUsuarioIdMobile(codigoVendedorMercos);

                if (vendedor != null)
                    _codigoVendedor = Convert.ToInt32(vendedor.CodigoEntidade);
            }

            if (_codigoVendedor <= 0)
            {
                TratarErro($"Não existe vendedor {codigoVendedorMercos} vinculado ao usuario.");
            }

            return _codigoVendedor;
        }

        /// <summary>
        /// Maps the Mercos client code to the ERP entity through the integration table for this
        /// company and branch. It throws when there is no mapping, naming the order code.
        /// </summary>
        private int ValidarCliente(int codigoClienteMercos)
        {
            var cliente = _buscaEntidadeServico.BuscarEntidadeEntidadeIntegracaoApi(codigoClienteMercos, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            if (cliente == null)
                TratarErro($"Pedido: {_codigoPedidoMercos}\r\nCliente {codigoClienteMercos} não cadastrado.");
            else
                return cliente.Codigo;

            return 0;
        }

        /// <summary>
        /// Has two modes. With validarCarteira false it returns the mapped payment form code, or
        /// logs and falls back to the first registered form. With true it returns the wallet of the
        /// mapped form, or the wallet of the first registered form, and throws if that form has
        /// none.
        /// </summary>
        private int ValidarFormaPagamentoCarteira(int codigoCondicaoPagamentoMercos, bool validarCarteira = false)
        {
            var codigoFormaPagamento = _buscaFinanceiroServico.BuscarFormaPagamentoFormaPagamentoIntegracoesApi(codigoCondicaoPagamentoMercos, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            if (codigoFormaPagamento == null && !validarCarteira)
            {
                _exceptionServico.InserirLogErro($"Forma pagamento não encontrada!\r\nVerifique a forma de pagamento do pedido {_codigoPedidoMercosSequencial}.", _configuracao, 0, TipoServicoIntegracao.Orcamento);
                return _buscaFinanceiroServico.BuscarPrimeiraFormaPagamentoRegistrada().Codigo;
            }

            if (validarCarteira && codigoFormaPagamento == null)
            {
                var primeiraFormaPagamento = _buscaFinanceiroServico.BuscarPrimeiraFormaPagamentoRegistrada();
                if (!primeiraFormaPagamento.CodigoCarteira.HasValue)
                    TratarErro($"Pedido: {_codigoPedidoMercos}\r\nNão foi possível encontrar uma carteira vinculada a forma de pagamento {primeiraFormaPagamento.Codigo}");

                return Convert.ToInt32(primeiraFormaPagamento.CodigoCarteira);
            }

            // Convert.ToInt32 turns a null CodigoCarteira on the mapped form into 0.
            return validarCarteira ? Convert.ToInt32(codigoFormaPagamento.CodigoCarteira) : codigoFormaPagamento.Codigo;
        }

        /// <summary>
        /// The registration of the order's carrier: the one linked to the carrier's code in the
        /// sales-force service (EntidadeTransportadoraApi of this branch), or null when none is.
        /// </summary>
        private int? ValidarTransportador(PedidoIntegracao pedidoMercos)
        {
            return _buscaEntidadeServico.BuscarEntidadeTransportadoraApi(pedidoMercos.CodigoTransportador, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial)?.CodigoEntidade;
        }

        /// <summary>
        /// Looks the client up again and returns its own freight code. If the client has none, it
        /// returns the default freight code from the order settings of this company and branch.
        /// </summary>
        private int ValidarFrete(int codigoClienteMercos)
        {
            var cliente = _buscaEntidadeServico.BuscarEntidadeEntidadeIntegracaoApi(codigoClienteMercos, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            if (cliente.CodigoFrete.HasValue)
                return Convert.ToInt32(cliente.CodigoFrete);

            return _pedidoRepositorio.BuscarConfiguracoesPedidos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial).CodigoFrete;
        }

        /// <summary>
        /// Returns the code of the pending order status, which is used both for new orders and for
        /// their link rows. It throws when no pending status is registered.
        /// </summary>
        private int ValidarStatus()
        {
            var status = _buscaStatusServico.BuscarStatusPendente();

            if (status == null)
                TratarErro("Não foi encontrado status de pedido pendente cadastrado no Mivorio Empresarial.");
            else
                return status.Codigo;

            return 0;
        }
        /// <summary>
        /// Adds up the promotion, policy and vendor discount percents, and callers divide by 100.
        /// For example, promotions of 5, policies of 2.5 and vendor discounts of 1 and 1.5 give 10.
        /// A negative total is treated as a surcharge, and all three lists must be non-null for
        /// ForEach.
        /// </summary>
        private decimal ValidarDescontos(List<DescontoPromocaoPolitica> descontosPromocoes, List<DescontoPromocaoPolitica> descontosPoliticas, List<decimal> descontosVendedor)
        {
            decimal valorDesconto = decimal.Zero;
            descontosPromocoes.ForEach(x =>
            {
                valorDesconto += x.ValorDesconto;
            });

            descontosPoliticas.ForEach(x =>
            {
                valorDesconto += x.ValorDesconto;
            });

            descontosVendedor.ForEach(x =>
            {
                valorDesconto += x;
            });

            return valorDesconto;
        }

        /// <summary>
        /// Returns the client's currency first, then the currency in the order settings, then null.
        /// The settings are read even when the client already has a currency.
        /// </summary>
        private int? ValidarMoeda(int codigoCliente)
        {
            var cliente = _buscaEntidadeServico.BuscarEntidadeEntidadeIntegracaoApi(codigoCliente, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            var configuracaoPedido = _buscaConfiguracaoPedidoServico.BuscarConfiguracaoPedido(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            if (cliente.CodigoMoeda != null)
                return cliente.CodigoMoeda;

            if (configuracaoPedido.CodigoMoeda != null)
                return configuracaoPedido.CodigoMoeda;

            return null;
        }

        /// <summary>
        /// Picks the commission in this order: the material's percent, then the client's vendor
        /// commission, then the vendor's product commission, then 0. Each source counts only when
        /// it is above 0. For example, a material at 0 and a client at 3 give 3. ValidarCliente can
        /// throw here if the client mapping is missing.
        /// </summary>
        private decimal ValidarComissoes(PedidoIntegracao pedido, int codigoVendedor, int codigoMaterial)
        {
            var material = _buscaMaterialServico.BuscarMaterial(codigoMaterial);

            if (material != null && material.PercentualComissao > 0.00m)
                return material.PercentualComissao;

            var codigoCliente = ValidarCliente(pedido.CodigoCliente);

            if (codigoCliente != 0)
            {
                var cliente = _buscaEntidadeServico.BuscarEntidade(codigoCliente);

                if (cliente.ComissaoVendedor > Convert.ToDecimal(0.00m))
                    return cliente.ComissaoVendedor;
            }

            var vendedor = _buscaEntidadeServico.BuscarEntidade(codigoVendedor)?.ComissaoProduto ?? 0.00m;

            if (vendedor > Convert.ToDecimal(0.00m))
                return vendedor;

            return 0.00m;
        }

        /// <summary>
        /// Builds the order row from the Mercos order. Any check that fails throws and stops this
        /// order before it is inserted. The emission and delivery dates both come from
        /// PopularDataEmissao. The carrier is looked up only for a positive carrier code. This
        /// method runs twice for each new order: before the insert and again in BaixarItens.
        /// </summary>
        private Mivorio.Empresarial.BD.Tabelas.Pedido PopularPedido(PedidoIntegracao pedidoMercos)
        {
            var pedido = new Mivorio.Empresarial.BD.Tabelas.Pedido
            {
                CodigoVendedor = ValidarVendedor(pedidoMercos.CodigoVendedor),
                CodigoUsuario = _configuracao.CodigoUsuario,
                CodigoUsuarioAtualizou = _configuracao.CodigoUsuario,
                CodigoEntidade = ValidarCliente(pedidoMercos.CodigoCliente),
                TabelaPreco = null,
                CodigoFormaPagamento = ValidarFormaPagamentoCarteira(pedidoMercos.CodigoCondicaoPagamento),
                CodigoCarteira = ValidarFormaPagamentoCarteira(pedidoMercos.CodigoCondicaoPagamento, true),
                CodigoTipoPedido = _tipoPedidoServico.RetornarCodigoTipoPedido(pedidoMercos.CodigoTipoPedido),
                CodigoStatus = ValidarStatus(),
                CodigoFrete = ValidarFrete(pedidoMercos.CodigoCliente),
                Observacao = pedidoMercos.Observacoes + PopulaObservacaoEnderecoEntrega(pedidoMercos.EnderecosAdicionais),
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                Quantidade = 0,
                CodigoOrigem = 2,
                DataEmissao = PopularDataEmissao(pedidoMercos),
                DataEntrega = PopularDataEmissao(pedidoMercos),
                DataAtualizacao = DateTime.Now,
                DataCadastro = DateTime.Now,
                DescricaoObservacaoInterna = PopularDescricaoInterna(pedidoMercos),
                CodigoTransportador = pedidoMercos.CodigoTransportador > 0 ? ValidarTransportador(pedidoMercos) : (int?)null,
                ValorFrete = pedidoMercos.ValorFrete ?? 0.00m,
                Valor = pedidoMercos.ValorTotal,
                CodigoMoeda = ValidarMoeda(pedidoMercos.CodigoCliente),
                DefinirIntegracaoMercus = true
            };

            return pedido;
        }

        /// <summary>
        /// Gives "Pedido Mobile: " followed by the order number. If the extra field "Prazo de
        /// Pagamento" has a non-blank value, " | Prazo de Pagamento: " and that value are added.
        /// For example, number 120 with a term of "30/60" gives "Pedido Mobile: 120 | Prazo de
        /// Pagamento: 30/60".
        /// </summary>
        private string PopularDescricaoInterna(PedidoIntegracao pedidoMercos)
        {
            string formaPagamento = pedidoMercos.CamposExtras?.FirstOrDefault(x => x.Nome == "Prazo de Pagamento")?.Valor?.ToString() ?? null;

            return $"Pedido Mobile: {pedidoMercos.Numero}" + (string.IsNullOrWhiteSpace(formaPagamento) ? "" : $" | Prazo de Pagamento: {formaPagamento}");
        }

        /// <summary>
        /// Uses the date of the extra field "Data de Faturamento" when it is present, and the
        /// order's emission date otherwise. Formatting as dd/MM/yyyy and parsing back drops the
        /// time. Convert.ToDateTime parses with the current culture, so that culture has to read
        /// dates day first.
        /// </summary>
        private DateTime? PopularDataEmissao(PedidoIntegracao pedidoMercos)
        {
            var dataString = pedidoMercos.CamposExtras?.FirstOrDefault(x => x.Nome == "Data de Faturamento")?.ValorData?.ToString("dd/MM/yyyy");
            dataString ??= pedidoMercos.DataEmissao.ToString("dd/MM/yyyy");

            return Convert.ToDateTime(dataString);
        }

        /// <summary>
        /// Reads every public property by reflection and returns an empty string when all are null.
        /// Otherwise it writes a header line, then "Name: VALUE - " for each non-empty property in
        /// upper case. The Cep property, which must be a string of at least five characters, is
        /// shown as five characters, a dash, then the rest. The object itself must be non-null.
        /// </summary>
        private string PopulaObservacaoEnderecoEntrega(EnderecoAdicional enderecoAdicional)
        {
            if (enderecoAdicional.GetType().GetProperties().All(prop => prop.GetValue(enderecoAdicional) == null))
                return string.Empty;
            StringBuilder observacao = new StringBuilder();
            observacao.AppendLine(" | #Endereço de entrega# ");
            foreach (PropertyInfo prop in enderecoAdicional.GetType().GetProperties())
            {
                object value = prop.GetValue(enderecoAdicional);
                if (value != null && !string.IsNullOrEmpty(value.ToString()))
                    if (prop.Name == "Cep")
                        observacao.Append(prop.Name + ": " + ((string)value).Substring(0, 5) + "-" + ((string)value).Substring(5) + " - ");
                    else
                        observacao.Append(prop.Name + ": " + value.ToString().ToUpper() + " - ");
            }
            // The last dash becomes a pipe, so the block ends with " | " instead of " - ".
            int lastDashIndex = observacao.ToString().LastIndexOf('-');
            if (lastDashIndex != -1)
                observacao[lastDashIndex] = '|';
            return observacao.ToString();
        }

        /// <summary>
        /// Builds one item row for the order in _codigoPedidoEmpresarial. The order row must
        /// already be stored, since its currency is read here and its client is read in
        /// ValidarNaturezaEstoque.
        /// </summary>
        private PedidoItem PopularPedidoItem(PedidoIntegracao pedido, PedidoItemIntegracao ItemMercos, int posicaoItemLista, bool acrescimo, int codigoVendedor)
        {
            // The order code comes from the order whose items BaixarItens is writing.
            var codigoPedido = _codigoPedidoEmpresarial;
            var codigoMoeda = _contexto.Pedidos.Where(x => x.Codigo == codigoPedido).FirstOrDefault().CodigoMoeda;
            // The discount amount is the rounded gross value times the percent. For example, 4 ×
            // 12.50 = 50.00 at 10% gives 5.00.
            var valorDescontoPreRateio = decimal.Round(ItemMercos.Quantidade * ItemMercos.ValorTabelaPreco, 7) * (ValidarDescontos(ItemMercos.DescontosPromocoes, ItemMercos.DescontosPoliticas, ItemMercos.DescontosVendedor) / 100);
            var porcentagemDesconto = ValidarDescontos(ItemMercos.DescontosPromocoes, ItemMercos.DescontosPoliticas, ItemMercos.DescontosVendedor);
            var parametroSistemaMetodoValorUnitarioFaturamento = _buscaConfiguracaoPedidoServico.BuscarConfiguracaoPedido(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
            var codigoMaterial = ValidarTipoCodigoMaterial(ItemMercos);
            var material = _buscaMaterialServico.BuscarMaterial(codigoMaterial);
            // When MetodoValorUnitarioFaturamento is 1, the IPI rate comes from the ERP material,
            // or 0 if there is none. Otherwise it is the item's ValorIPI.
            var aliquotaIpi = parametroSistemaMetodoValorUnitarioFaturamento?.MetodoValorUnitarioFaturamento == 1 ? material?.AliquotaIpi ?? 0 : ItemMercos.ValorIPI;

            var pedidoItem = new PedidoItem
            {
                CodigoItem = posicaoItemLista,
                CodigoMaterial = codigoMaterial,
                DescricaoUnidade = _buscaMaterialUnidadeServico.BuscarMaterialUnidadeMaterialId(Convert.ToInt32(codigoMaterial))?.Abreviatura ?? "",
                CodigoPedido = codigoPedido,
                CodigoUsuario = _configuracao.CodigoUsuario,
                CodigoUsuarioAtualizou = _configuracao.CodigoUsuario,
                CodigoVendedor = _codigoVendedor,
                DataAtualizacao = DateTime.Now,
                DataCadastro = DateTime.Now,
                DescricaoMaterial = ItemMercos.DescricaoMaterial,
                AliquotaIpi = aliquotaIpi,
                Promocao = ItemMercos.DescontosPromocoes.Count > 0
            };

            // A surcharge is stored as a positive ValorOutras and leaves the discount fields
            // unset. A discount fills the value and percent fields.
            if (acrescimo)
            {
                pedidoItem.ValorOutras = Math.Abs(valorDescontoPreRateio);
            }
            else
            {
                pedidoItem.ValorDesconto = valorDescontoPreRateio;
                pedidoItem.ValorDescontoItem = valorDescontoPreRateio;
                pedidoItem.PercentualDesconto = porcentagemDesconto;
            }

            // Both taxes are net unit price × rate / 100 × quantity. For example, 9.00 at 10% for
            // 4 units gives 3.60.
            pedidoItem.ValorIcmsSubst = ((ItemMercos.ValorPrecoLiquido * ItemMercos.ValorIcmsSt) / 100) * ItemMercos.Quantidade;
            pedidoItem.ValorIpi = ((ItemMercos.ValorPrecoLiquido * aliquotaIpi) / 100) * ItemMercos.Quantidade;
            pedidoItem.ValorQuantidade = ItemMercos.Quantidade;
            pedidoItem.PercentualComissao = ValidarComissoes(pedido, codigoVendedor, pedidoItem.CodigoMaterial);
            // The unit price is the net price only when there is no percent discount and the net
            // price differs from the table price. Otherwise it is the table price, with the
            // discount kept in its own fields. For example, table 10 and net 9 with 0% gives 9,
            // while the same prices with 10% give 10.
            pedidoItem.ValorTotal = decimal.Round(ItemMercos.Quantidade * (porcentagemDesconto == decimal.Zero && ItemMercos.ValorPrecoLiquido != ItemMercos.ValorTabelaPreco ? ItemMercos.ValorPrecoLiquido : ItemMercos.ValorTabelaPreco), 7);
            pedidoItem.ValorTotalLiquido = ItemMercos.Quantidade * (porcentagemDesconto == decimal.Zero && ItemMercos.ValorPrecoLiquido != ItemMercos.ValorTabelaPreco ? ItemMercos.ValorPrecoLiquido : ItemMercos.ValorTabelaPreco);
            pedidoItem.ValorUnitario = (porcentagemDesconto == decimal.Zero && ItemMercos.ValorPrecoLiquido != ItemMercos.ValorTabelaPreco) ? ItemMercos.ValorPrecoLiquido : ItemMercos.ValorTabelaPreco;
            pedidoItem.ValorUnitarioLiquido = ItemMercos.ValorPrecoLiquido;

            if (codigoMoeda.HasValue)
            {
                // A currency with no quote found uses a rate of 1, so the currency values equal
                // the local ones.
                var cotacao = _buscaFinanceiroServico.BuscarCotacaoMoeda(codigoMoeda.Value)?.ValorCotacao ?? 1;
                pedidoItem.ValorUnitarioMoeda = pedidoItem.ValorUnitario * cotacao;
                // Rounded to 7 digits, like the other totals.
                pedidoItem.ValorTotalMoeda = decimal.Round(ItemMercos.Quantidade * pedidoItem.ValorUnitarioMoeda, 7);
            }
            else
            {
                pedidoItem.ValorUnitarioMoeda = pedidoItem.ValorUnitario;
                pedidoItem.ValorTotalMoeda = decimal.Round(ItemMercos.Quantidade * pedidoItem.ValorUnitarioMoeda, 7);
            }

            // Weights are filled only when the ERP material exists.
            if (material != null)
            {
                pedidoItem.ValorPeso = material.PesoBruto;
                pedidoItem.ValorPesoLiquido = material.PesoLiquido;
            }

            pedidoItem.DescricaoObservacao = ItemMercos.Observacoes;
            ValidarNaturezaEstoque(pedidoItem, codigoPedido, pedidoItem.CodigoMaterial);

            return pedidoItem;
        }
        /// <summary>
        /// Sets the item's tax nature. It tries the tax grid for the order first, then the nature
        /// on the material records, then fills IBS/CBS codes from the chosen nature's
        /// classification. ufEmpresa is the state of the branch's entity and ufCliente the state of
        /// the order's client.
        /// </summary>
        private void ValidarNaturezaEstoque(PedidoItem pedidoItem, int codigoPedido, int codigoMaterial)
        {
            var codigoCliente = _contexto.Pedidos.Where(x => x.Codigo == codigoPedido).FirstOrDefault().CodigoEntidade;
            var ufCliente = _buscaEntidadeServico.BuscarEntidadeCidade(codigoCliente).Uf;
            var ufEmpresa = _buscaEntidadeServico.BuscarEntidadeCidade(_contexto.Filiais.Where(x => x.Codigo == _configuracao.CodigoFilial).FirstOrDefault().CodigoEntidade).Uf;
            var tipoOrigemPedido = OrigemPagamento.Pedido;
            var codigoPedidoItem = (int?)null;

            //Pedido

            var codigoCme = new BuscaGradeTributariaServico(_contexto, tipoOrigemPedido, codigoPedido, codigoPedidoItem).Buscar(codigoMaterial);

            // Only a grid result with an outgoing Cme also sets the ICMS, ICMS ST, margin and
            // reduction rates.
            if (codigoCme != null && codigoCme.CodigoCmeSaida != null)
            {
                pedidoItem.CodigoNatureza = codigoCme.CodigoCmeSaida;
                pedidoItem.DescricaoNatureza = codigoCme.DescricaoCmeSaida;
                pedidoItem.AliquotaIcmsSubst = codigoCme.AliquotaIcmsSubstituto;
                pedidoItem.AliquotaMargemSubst = codigoCme.MargemSituacaoTributaria;
                pedidoItem.AliquotaIcms = codigoCme.AliquotaIcms;
                pedidoItem.PercentualReducao = codigoCme.PercentualReducaoIcms;
            }

            //Material
            if (pedidoItem.CodigoNatureza == null)
            {
                // The value is dynamic because each fallback query returns a different type. Every
                // later step reads CodigoCmeDuf, CodigoCmeFuf and their descriptions at run time.
                dynamic codigoCmeMaterialEstoque = _buscaMaterialServico.BuscarDadosMateriaisCmeEmpresa(codigoMaterial, _configuracao.CodigoEmpresa);

                // The next fallback runs when the nature for the client's state is missing:
                // DUF for a same-state client, FUF otherwise.
                if (codigoCmeMaterialEstoque == null || (ufEmpresa == ufCliente ? codigoCmeMaterialEstoque.CodigoCmeDuf == null : codigoCmeMaterialEstoque.CodigoCmeFuf == null))
                    codigoCmeMaterialEstoque = _buscaMaterialServico.BuscarDadosMateriais(codigoMaterial);

                if (codigoCmeMaterialEstoque == null || (ufEmpresa == ufCliente ? codigoCmeMaterialEstoque.CodigoCmeDuf == null : codigoCmeMaterialEstoque.CodigoCmeFuf == null))
                    codigoCmeMaterialEstoque = _buscaMaterialServico.BuscarDadosMaterialSubgrupo(
                        _contexto.Materiais.Where(x => x.Codigo == codigoMaterial).FirstOrDefault().CodigoSubGrupo);

                // The last fallback is the branch data. Its result is read without a null check
                // below.
                if (codigoCmeMaterialEstoque == null || (ufEmpresa == ufCliente ? codigoCmeMaterialEstoque.CodigoCmeDuf == null : codigoCmeMaterialEstoque.CodigoCmeFuf == null))
                    codigoCmeMaterialEstoque = _buscaMaterialServico.BuscarDadosEmpresaFiliais(_configuracao.CodigoFilial);

                // A same-state client with no DUF code still gets the FUF nature through the else
                // branch. If neither code is set, the nature stays null.
                if (ufEmpresa == ufCliente && codigoCmeMaterialEstoque.CodigoCmeDuf != null)
                {
                    pedidoItem.CodigoNatureza = codigoCmeMaterialEstoque.CodigoCmeDuf;
                    pedidoItem.DescricaoNatureza = codigoCmeMaterialEstoque.DescricaoCmeDuf;
                }
                else if (codigoCmeMaterialEstoque.CodigoCmeFuf != null)
                {
                    pedidoItem.CodigoNatureza = codigoCmeMaterialEstoque.CodigoCmeFuf;
                    pedidoItem.DescricaoNatureza = codigoCmeMaterialEstoque.DescricaoCmeFuf;
                }
            }

            //Cme

            if (pedidoItem.CodigoNatureza != null)
            {
                var cmeSelecionada = _contabilidadeRepositorio.ObterCme(Convert.ToInt32(pedidoItem.CodigoNatureza));

                Empresarial.Entities.Contabilidade.ClassificacaoTributaria classificacaoTributaria = null;
                if (cmeSelecionada.CodigoClassificacaoTributariaIbsCbs != null)
                {
                    classificacaoTributaria = _contabilidadeRepositorio.ObterClassificacaoIbsCbs(Convert.ToInt32(cmeSelecionada.CodigoClassificacaoTributariaIbsCbs));
                }

                // Both codes are copied only when the classification has a CST and a
                // classification code. Otherwise the IBS/CBS fields stay empty.
                if (classificacaoTributaria != null && classificacaoTributaria.CodigoCstIbsCbs != null && classificacaoTributaria.CodigoClassificacaoTributaria != null)
                {
                    pedidoItem.CodigoCstIbsCbs = classificacaoTributaria.CodigoCstIbsCbs;
                    pedidoItem.CodigoClassificacaoTributariaIbsCbs = classificacaoTributaria.CodigoClassificacaoTributaria;
                }
            }
        }

        /// <summary>
        /// Reloads the order and the stored item by its row id and runs the Fcp calculation, then
        /// the reform tax calculation. An item with no nature makes .Value throw, and BaixarItens
        /// catches that and logs it for the item.
        /// </summary>
        private void CalcularImpostosPedido(int codigoPedido, int codigoPedidoItem)
        {
            var pedido = _contexto.Pedidos.Where(x => x.Codigo == codigoPedido).FirstOrDefault();
            var pedidoItem = _contexto.PedidosItens.Where(x => x.CodigoId == codigoPedidoItem).FirstOrDefault();

            if (pedidoItem != null)
            {
                _fcpServico.CalcularImpostosFcpFcpSt(codigoPedido, pedidoItem.CodigoItem, pedidoItem.CodigoMaterial, pedidoItem.CodigoNatureza.Value, pedido.CodigoEntidade, Empresarial.Negocios.Fcp.Enum.OrigemLancamento.Pedido, false);
                _reformaTributariaServico.CalcularImpostos("TBL_PEDIDOS_ITENS", codigoPedido.ToString(), pedido.CodigoEntidade, pedidoItem.CodigoMaterial.ToString(), pedidoItem.CodigoItem.ToString(), pedidoItem.CodigoNatureza.ToString(), false, false);
            }
        }

        /// <summary>
        /// When the order settings enable IntegrarProdutoCodigoInteligente and a mapping exists for
        /// the item's CodigoMaterialId, the mapped ERP code is returned. Otherwise the item's
        /// CodigoMaterial is converted to an int. The settings are read again on every call.
        /// </summary>
        private int ValidarTipoCodigoMaterial(PedidoItemIntegracao itemMercos)
        {
            var parametroSistema = _buscaConfiguracaoPedidoServico.BuscarConfiguracaoPedido(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            if (parametroSistema != null && parametroSistema.IntegrarProdutoCodigoInteligente)
            {
                var materialIntegracaoApi = _buscaMaterialServico.BuscarMaterialIntegracaoApiCodigoMaterialApi(itemMercos.CodigoMaterialId, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
                if (materialIntegracaoApi != null)
                    return materialIntegracaoApi.CodigoMaterial;
            }

            return Convert.ToInt32(itemMercos.CodigoMaterial);
        }

        /// <summary>
        /// DataBaixa takes the order's last change time from Mercos. BaixarPedido reads these
        /// values to pick the date where the next run starts.
        /// </summary>
        private PedidoBaixadoMercos PopularPedidoBaixadoMercos(PedidoIntegracao pedidoMercos, int codigoPedidoEmpresarial)
        {
            var pedidoBaixadoMercos = new PedidoBaixadoMercos
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoPedidoEmpresarial = codigoPedidoEmpresarial,
                CodigoPedidoMercos = pedidoMercos.Codigo,
                CodigoStatusEmpresarial = ValidarStatus(),
                DataBaixa = Convert.ToDateTime(pedidoMercos.UltimaAlteracao),
                NumeroPlataformaIntegracao = ETipoPlataformaIntegracao.MercosMobile
            };

            return pedidoBaixadoMercos;
        }

        /// <summary>
        /// Links the stored item row id to the Mercos item code under the ERP order code.
        /// </summary>
        private PedidoItemIntegracaoApi PopularPedidoItemBaixadoMercos(int codigoPedido, int codigoIdItem, PedidoItemIntegracao pedidoMercosItem)
        {
            var pedidoItemBaixadoMercos = new PedidoItemIntegracaoApi
            {
                CodigoPedido = codigoPedido,
                CodigoIdItem = codigoIdItem,
                CodigoIdItemApi = pedidoMercosItem.Codigo,
                NumeroPlataformaIntegracao = ETipoPlataformaIntegracao.MercosMobile
            };

            return pedidoItemBaixadoMercos;
        }

        #endregion
    }
}
