/*
 * Keeps local and remote order types in step in both directions, with a link row per type holding
 * the remote code and last integration time. IntegrarTipoPedidos pushes local types: unlinked ones
 * are created remotely and linked. Linked ones changed since integration are compared with the
 * remote copy and updated only when the name or deleted flag differs. BaixarTipoPedido goes the
 * other way, making sure a remote id received with an order maps to a local type.
 * RetornarCodigoTipoPedido resolves such an id to the local code. A missing or non-positive id
 * falls back to a local type named "VENDA".
 */
using Ninject;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.Negocios;
using Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos;
using Mivorio.Empresarial.Repositorio.Interfaces;
using Mivorio.Empresarial.Utilitarios.Extensions;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Pedido;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using System;

namespace Mivorio.MercosMobile.Servicos.Pedido
{
    public class TipoPedidoServico
    {
        private readonly BancoContexto _contexto;
        private readonly Entidades.Configuracao.Configuracao _configuracao;
        private readonly RequisicoesApi<TipoPedidoIntegracao> _requisicaoApi;
        private readonly ExceptionServico _exceptionServico;
        private readonly PedidoRepositorio _pedidoRepositorio;
        private readonly ITipoPedidoRepositorio _tipoPedidoRepositorio;

        public TipoPedidoServico(BancoContexto contexto, Entidades.Configuracao.Configuracao configuracao)
        {
            _contexto = contexto;
            _configuracao = configuracao;
            _requisicaoApi = new RequisicoesApi<TipoPedidoIntegracao>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1");
            _exceptionServico = new ExceptionServico(contexto);
            _pedidoRepositorio = new PedidoRepositorio(contexto);
            // The order type repository comes from the Ninject kernel, while the other
            // collaborators are built from the context passed in.
            _tipoPedidoRepositorio = IoC.Kernel.Get<ITipoPedidoRepositorio>();
        }

        /// <summary>
        /// Excluido is set only when the type is not enabled for web orders; otherwise it keeps the
        /// new object's default. The name is always copied.
        /// </summary>
        private TipoPedidoIntegracao PopularEntidadeIntegracao(Empresarial.BD.Tabelas.Faturamento.Pedidos.TipoPedido tipoPedido)
        {
            var tipoPedidoIntegracao = new TipoPedidoIntegracao();

            if (!tipoPedido.IntegracaoPedidoWeb)
            {
                tipoPedidoIntegracao.Excluido = true;
            }

            tipoPedidoIntegracao.NomeTipoPedido = tipoPedido.DescricaoTipoPedido;

            return tipoPedidoIntegracao;
        }

        private TipoPedidoIntegracaoApi PopularTipoPedidoIntegracaoApi(Empresarial.BD.Tabelas.Faturamento.Pedidos.TipoPedido tipoPedido, string codigoTipoPedidoApi)
        {
            return new TipoPedidoIntegracaoApi
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoTipoPedidoApi = Convert.ToInt64(codigoTipoPedidoApi),
                CodigoTipoPedido = tipoPedido.CodigoTipoPedido,
                Excluido = !tipoPedido.IntegracaoPedidoWeb,
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Changes and returns the existing link row. The remote and local codes stay as they are;
        /// only the branch fields, the deleted flag and the integration time change.
        /// </summary>
        private TipoPedidoIntegracaoApi PopularTipoPedidoIntegracaoApiAtualizar(TipoPedidoIntegracaoApi tipoPedidoIntegracao, Empresarial.BD.Tabelas.Faturamento.Pedidos.TipoPedido tipoPedido)
        {
            tipoPedidoIntegracao.CodigoEmpresa = _configuracao.CodigoEmpresa;
            tipoPedidoIntegracao.CodigoFilial = _configuracao.CodigoFilial;
            tipoPedidoIntegracao.Excluido = !tipoPedido.IntegracaoPedidoWeb;
            tipoPedidoIntegracao.DataIntegracao = DateTime.Now;

            return tipoPedidoIntegracao;
        }

        private void ConfigurarIntegracao(Empresarial.BD.Tabelas.Faturamento.Pedidos.TipoPedido tipoPedido)
        {
            // The link lookup sits outside the try, so an error there reaches the caller of
            // IntegrarTipoPedidos and ends its loop.
            var tipoPedidoIntegracao = _pedidoRepositorio.BuscarTiposPedidoIntegracaoApi(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, tipoPedido.CodigoTipoPedido);

            try
            {
                if (tipoPedidoIntegracao == null)
                {
                    // The id returned by the insert becomes the link's remote code and is
                    // converted to a number when the link row is built.
                    var idTipoPedidoMercos = _requisicaoApi.Inserir(PopularEntidadeIntegracao(tipoPedido), EnumIntegracoesUrls.TiposPedido, tipoPedido.CodigoTipoPedido);
                    InserirTipoPedidoIntegracao(tipoPedido, idTipoPedidoMercos);
                }
                else if (tipoPedido.DataAtualizacao > tipoPedidoIntegracao.DataIntegracao)
                {
                    // Reached only when the local type changed after the last integration.
                    AlterarTipoPedido(tipoPedidoIntegracao, tipoPedido);
                }
            }
            catch (Exception ex)
            {
                _exceptionServico.InserirLogErro(ex.Message, _configuracao, Convert.ToInt64(tipoPedido.CodigoTipoPedido), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.TipoPedidoIntegracao);
            }
        }

        private void AlterarTipoPedido(TipoPedidoIntegracaoApi tipoPedidoIntegracaoApi, Empresarial.BD.Tabelas.Faturamento.Pedidos.TipoPedido tipoPedido)
        {
            var idRetorno = string.Empty;

            // The remote copy is read first, so an unchanged type costs no update call.
            var tipoPedidoMercos = _requisicaoApi.BuscarPorId(tipoPedidoIntegracaoApi.CodigoTipoPedidoApi.ToInt(), EnumIntegracoesUrls.TiposPedido);

            // The remote deleted flag must be the negation of the local web flag. For example, a
            // type enabled for web orders must show Excluido false remotely.
            if (tipoPedidoMercos.NomeTipoPedido != tipoPedido.DescricaoTipoPedido || tipoPedidoMercos.Excluido != !tipoPedido.IntegracaoPedidoWeb)
            {
                idRetorno = _requisicaoApi.Alterar(PopularEntidadeIntegracao(tipoPedido), tipoPedidoIntegracaoApi.CodigoTipoPedidoApi, EnumIntegracoesUrls.TiposPedido);
            }

            // The link row is refreshed when no update was sent or when the update returned the
            // same remote code. An unchanged type therefore still gets a new DataIntegracao and is
            // skipped until it changes again.
            if (string.IsNullOrEmpty(idRetorno) || Convert.ToInt64(idRetorno) == tipoPedidoIntegracaoApi.CodigoTipoPedidoApi)
            {
                _pedidoRepositorio.AtualizarTipoPedidoIntegracaoApi(PopularTipoPedidoIntegracaoApiAtualizar(tipoPedidoIntegracaoApi,  tipoPedido));
            }
        }

        private void InserirTipoPedidoIntegracao(Empresarial.BD.Tabelas.Faturamento.Pedidos.TipoPedido tipoPedido, string idTipoPedidoMercos)
        {
            _pedidoRepositorio.InserirTipoPedidoIntegracaoApi(PopularTipoPedidoIntegracaoApi(tipoPedido, idTipoPedidoMercos));
        }

        /// <summary>
        /// Runs ConfigurarIntegracao for each local type the repository returns. Errors for a
        /// single type are logged there and do not stop the loop.
        /// </summary>
        public void IntegrarTipoPedidos()
        {
            _tipoPedidoRepositorio.ObterTiposPedidoMercos().ForEach(x =>
            {
                ConfigurarIntegracao(x);
            });
        }

        /// <summary>
        /// Called with the remote type id of an incoming order. Does nothing when a mapping for
        /// that id already exists.
        /// </summary>
        public void BaixarTipoPedido(int? idTipoPedido)
        {
            // Without a usable id, the order falls back to a local "VENDA" type, which is created
            // here if absent. No link row is written in this branch.
            if (idTipoPedido == null || idTipoPedido <= 0)
            {
                if (_tipoPedidoRepositorio.ObterTipoPedidoPorNome("VENDA") != null)
                {
                    return;
                }

                var entidade = new Empresarial.BD.Tabelas.Faturamento.Pedidos.TipoPedido
                {
                    DescricaoTipoPedido = "VENDA",
                    IntegracaoPedidoWeb = true,
                    CodigoUsuario = _configuracao.CodigoUsuario,
                    CodigoUsuarioAtualizacao = _configuracao.CodigoUsuario,
                    DataAtualizacao = DateTime.Now
                };

                _tipoPedidoRepositorio.Inserir(entidade);
            }
            else
            {
                if (_tipoPedidoRepositorio.ObterTipoPedidoPorIdMercos(idTipoPedido.Value) != null)
                {
                    return;
                }

                var tipoPedidoMercos = _requisicaoApi.BuscarPorId(idTipoPedido.Value, EnumIntegracoesUrls.TiposPedido);

                // Matching is by name: an existing local type with the remote name is reused and
                // marked for web orders, so no duplicate is created.
                var tipoPedidoMivorio = _tipoPedidoRepositorio.ObterTipoPedidoPorNome(tipoPedidoMercos.NomeTipoPedido);

                if (tipoPedidoMivorio != null)
                {
                    tipoPedidoMivorio.CodigoUsuarioAtualizacao = _configuracao.CodigoUsuario;
                    tipoPedidoMivorio.DataAtualizacao = DateTime.Now;
                    tipoPedidoMivorio.IntegracaoPedidoWeb = true;
                    _tipoPedidoRepositorio.InserirAtualizar(tipoPedidoMivorio);

                    // The link uses the code carried in the remote object rather than the id
                    // argument.
                    InserirTipoPedidoIntegracao(tipoPedidoMivorio, tipoPedidoMercos.CodigoTipoPedido.ToString());
                }
                else
                {
                    var entidade = new Empresarial.BD.Tabelas.Faturamento.Pedidos.TipoPedido
                    {
                        DescricaoTipoPedido = tipoPedidoMercos.NomeTipoPedido,
                        IntegracaoPedidoWeb = true,
                        CodigoUsuario = _configuracao.CodigoUsuario,
                        CodigoUsuarioAtualizacao = _configuracao.CodigoUsuario,
                        DataAtualizacao = DateTime.Now
                    };

                    // The new type is read back by its generated id so the link row gets the
                    // stored code.
                    var idInserido = _tipoPedidoRepositorio.InserirERetornarId(entidade);

                    var tipoPedidoRetorno = _tipoPedidoRepositorio.ObterTipoPedidoPorCodigo(idInserido.ToInt());

                    InserirTipoPedidoIntegracao(tipoPedidoRetorno, tipoPedidoMercos.CodigoTipoPedido.ToString());
                }
            }
        }

        /// <summary>
        /// Lookup only, with no creation. It returns null when no "VENDA" type or no mapped type
        /// exists. Running BaixarTipoPedido first for the same id creates what this lookup needs.
        /// </summary>
        public int? RetornarCodigoTipoPedido(int? idTipoPedido)
        {
            if (idTipoPedido == null || idTipoPedido <= 0)
            {
                var tipoPedido = _tipoPedidoRepositorio.ObterTipoPedidoPorNome("VENDA");

                return tipoPedido?.CodigoTipoPedido;
            }

            var tipoPedidoPorIdMercos = _tipoPedidoRepositorio.ObterTipoPedidoPorIdMercos(idTipoPedido.Value);

            return tipoPedidoPorIdMercos?.CodigoTipoPedido;
        }
    }
}
