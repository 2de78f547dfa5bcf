/*
 * Syncs the branch's payment forms to the remote payment-condition API and keeps a local link row
 * per form holding the remote id and the last integration time. The public
 * IntegrarCondicoesPagamento sets the static context, configuration, API client, repository and
 * logger, then runs the per-form overload for each form of the branch. The private helpers read
 * those static fields, so they only work after that entry point has set them, and each call
 * replaces them. A form with no link row is created remotely and linked. A linked form changed
 * since its last integration is updated.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro.Cadastros;
using Mivorio.Empresarial.Repositorio.Financeiro;
using Mivorio.MercosMobile.Entidades.Financeiro;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using System;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;

namespace Mivorio.MercosMobile.Servicos.Financeiro
{
    public static class CondicaoPagamentoServico
    {
        private static Entidades.Configuracao.Configuracao _configuracao;
        private static RequisicoesApi<CondicaoPagamentoIntegracao> _condicoesPagamentoRequisicoes;
        private static BuscaFinanceiroServico _financeiroRepositorio;
        private static ExceptionServico _exceptionServico;
        private static BancoContexto _contexto;

        /// <summary>
        /// In the API payload, a form counts as deleted remotely when it is not enabled for web
        /// orders or is inactive.
        /// </summary>
        private static CondicaoPagamentoIntegracao PopularFormaPagamentoIntegracao(FormaPagamento formaPagamento)
        {
            var formaPagamentoMercos = new CondicaoPagamentoIntegracao
            {
                Nome = formaPagamento.Descricao,
                ValorMinimo = formaPagamento.ValorMinimoParcela,
                Excluido = !formaPagamento.IntegradoPedidoWeb || !formaPagamento.Ativo
            };

            return formaPagamentoMercos;
        }

        /// <summary>
        /// Builds the local link row. Here Excluido follows only the web-order flag, and
        /// DataIntegracao is stamped with the current local time.
        /// </summary>
        private static FormaPagamentoIntegracaoApi PopularFormaPagamentoIntegracoesApi(FormaPagamento formaPagamento, long codigoFormaPagamentoIdMercos)
        {
            return new FormaPagamentoIntegracaoApi
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoFormaPagamento = Convert.ToInt32(formaPagamento.Codigo),
                CodigoFormaPagamentoApi = codigoFormaPagamentoIdMercos,
                Excluido = !formaPagamento.IntegradoPedidoWeb,
                DataIntegracao = DateTime.Now
            };
        }

        private static void IntegrarCondicoesPagamento(FormaPagamento formaPagamento)
        {
            var formaPagamentoIntegracaoApi = _financeiroRepositorio.BuscarFormaPagamentoIntegracoesApi(Convert.ToInt32(formaPagamento.Codigo), _configuracao.CodigoFilial);

            try
            {
                // Inactive or non-web forms with no link row are not sent, so they are never
                // created remotely only to be marked deleted.
                if (formaPagamentoIntegracaoApi == null && formaPagamento.IntegradoPedidoWeb && formaPagamento.Ativo)
                {
                    InserirFormaPagamento(formaPagamento);
                }

                if (formaPagamentoIntegracaoApi != null)
                {
                    // An update runs only when a remote id is stored and the form changed after
                    // the last integration, for example integrated at 10:00 and edited at 11:00. A
                    // link row without a remote id is left alone.
                    if (formaPagamentoIntegracaoApi.CodigoFormaPagamentoApi != null && formaPagamentoIntegracaoApi.DataIntegracao < formaPagamento.DataAtualizacao)
                    {
                        AlterarFormaPagamento(formaPagamento, formaPagamentoIntegracaoApi);
                    }
                }
            }
            catch (Exception ex)
            {
                _exceptionServico.InserirLogErro(ex.Message, _configuracao, Convert.ToInt64(formaPagamento.Codigo), TipoServicoIntegracao.CondicaoPagamento);
            }
        }

        private static void InserirFormaPagamento(FormaPagamento formaPagamento)
        {
            var idRetorno = _condicoesPagamentoRequisicoes.Inserir(PopularFormaPagamentoIntegracao(formaPagamento), EnumIntegracoesUrls.CondicaoPagamento, formaPagamento.Codigo);

            // The link row is written only when the API returns a positive numeric id. An empty
            // reply leaves the form unlinked, so it is tried again as an insert on the next run.
            if (!string.IsNullOrEmpty(idRetorno) && Convert.ToInt64(idRetorno) > 0)
            {
                _contexto.Inserir(PopularFormaPagamentoIntegracoesApi(formaPagamento, Convert.ToInt64(idRetorno)));
            }
        }

        private static void AlterarFormaPagamento(FormaPagamento formaPagamento, FormaPagamentoIntegracaoApi formaPagamentoIntegracaoApi)
        {
            var idRetorno = _condicoesPagamentoRequisicoes.Alterar(PopularFormaPagamentoIntegracao(formaPagamento), Convert.ToInt64(formaPagamentoIntegracaoApi.CodigoFormaPagamentoApi), EnumIntegracoesUrls.CondicaoPagamento);

            // An empty reply counts as success here: the link's time and deleted flag are
            // refreshed, so the form is skipped until it changes again. Any other reply leaves the
            // row as it was, and the update is retried on the next run.
            if (string.IsNullOrEmpty(idRetorno))
            {
                formaPagamentoIntegracaoApi.DataIntegracao = DateTime.Now;
                formaPagamentoIntegracaoApi.Excluido = !formaPagamento.IntegradoPedidoWeb || !formaPagamento.Ativo;

                _contexto.Atualizar(formaPagamentoIntegracaoApi);
            }
        }

        public static void IntegrarCondicoesPagamento(BancoContexto contexto, Entidades.Configuracao.Configuracao configuracao)
        {
            _contexto = contexto;
            _configuracao = configuracao;
            
            _condicoesPagamentoRequisicoes = new RequisicoesApi<CondicaoPagamentoIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao, "v1");
            _financeiroRepositorio = new BuscaFinanceiroServico(_contexto);
            _exceptionServico = new ExceptionServico(_contexto);

            // Forms are processed one at a time. An error inside the per-form try block is logged,
            // and the loop moves on to the next form.
            _financeiroRepositorio.ObterFormasPagamentoFilial(_configuracao.CodigoFilial).ForEach(x =>
            {
                IntegrarCondicoesPagamento(x);
            });
        }
    }
}
