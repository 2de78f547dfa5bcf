/*
 * Pushes price tables themselves, not their items, to the Mercos API and keeps a local integration
 * record for each one. IntegrarTabelaPreco fills the static fields and runs ConfigurarIntegracao
 * for each local table. A table flagged for web orders with no record is inserted. An existing
 * record is updated when the local table was deactivated or changed after its last integration.
 * The payload's type is "P" when the table has items, otherwise "A" or "D" by which percentage is
 * larger. An error for one table is logged and the loop goes on; the static state requires
 * IntegrarTabelaPreco to run first.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Produto.TabelaPreco;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using System;

namespace Mivorio.MercosMobile.Servicos.Produto
{
    public static class TabelaPrecoServico
        {
        #region Atributos
        /// <summary>
        /// Replaced on every IntegrarTabelaPreco call and read by every private method.
        /// </summary>
        static Configuracao _configuracao = null;
        static RequisicoesApi<TabelaPrecoIntegracao> _requisicaoApi = null;
        static BuscaTabelaPrecoServico _tabelaPrecoServico = null;
        static ExceptionServico _exceptionServico = null;
        #endregion

        #region Métodos

        #region Privados

        #region Populando Objetos

        /// <summary>
        /// Builds the Mercos payload and calls VerificarTipoTabelaPreco, which runs an item query
        /// for this table each time.
        /// </summary>
        static TabelaPrecoIntegracao PopularEntidadeIntegracao(Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPreco tabelaPreco)
        {
            var tabela = new TabelaPrecoIntegracao();
            var tipo = VerificarTipoTabelaPreco(tabelaPreco);

            // A table no longer flagged for web orders is sent as excluded.
            tabela.Excluido = !tabelaPreco.IntegracaoPedidoWeb;
            tabela.Nome = tabelaPreco.DescricaoTabelaPreco;
            tabela.Tipo = tipo;

            // For "P" tables no percentages are set, so Desconto and Acrescimo keep the new
            // object's defaults.
            if (tipo != "P")// P = Produtos Evita request Erro
            {
                // If both percentages are positive, both are sent as 0. Example: Desconto 5 and
                // Acrescimo 0 with no items gives type "D", Desconto 5, Acrescimo 0, while
                // Desconto 5 and Acrescimo 3 gives type "D" with both sent as 0.
                tabela.Desconto = (tabelaPreco.PercentualDesconto > 0 && tabelaPreco.PercentualAcrescimo > 0) ? 0
                               : tabelaPreco.PercentualDesconto;

                tabela.Acrescimo = (tabelaPreco.PercentualDesconto > 0 && tabelaPreco.PercentualAcrescimo > 0) ? 0
                                : tabelaPreco.PercentualAcrescimo;
            }
            return tabela;
        }

        static Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoApi PopularTabelaPrecoApi(Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPreco tabelaPreco, string codigoTabelaPrecoApi)
        {
            return new Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoApi()
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoTabelaPrecoApi = Convert.ToInt64(codigoTabelaPrecoApi),
                CodigoTabelaPreco = tabelaPreco.Codigo,
                Excluido = (!tabelaPreco.IntegracaoPedidoWeb),
                DataIntegracao = DateTime.Now

            };
        }

        static Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoApi PopularTabelaPrecoApiAtualizar(Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoApi tabelaPrecoIntegracao, Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPreco tabelaPreco)
        {
            tabelaPrecoIntegracao.CodigoEmpresa = _configuracao.CodigoEmpresa;
            tabelaPrecoIntegracao.CodigoFilial = _configuracao.CodigoFilial;
            tabelaPrecoIntegracao.Excluido = (!tabelaPreco.IntegracaoPedidoWeb);
            tabelaPrecoIntegracao.DataIntegracao = DateTime.Now;

            return tabelaPrecoIntegracao;
        }

        #endregion

        #region Configurando integração

        /// <summary>
        /// Inseri a tabela no Mercos  ou realiza a alteração quando ja foi integrado.
        /// </summary>
        /// <param name="tabelaPreco">Entidade trazida do ecf pela query.</param>
        static void ConfigurarIntegracao(Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPreco tabelaPreco)
        {
            // This lookup is outside the try block, so an exception from it is not logged per
            // table.
            var tabelaPrecoIntegracao = _tabelaPrecoServico.BuscarTabelaPrecoIntegracaoApi(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, tabelaPreco.Codigo);
            try
            {
                // A table with no record is inserted only when it is flagged for web orders;
                // otherwise it is skipped until that flag is set.
                if (tabelaPrecoIntegracao == null && tabelaPreco.IntegracaoPedidoWeb)
                {
                    InserirTabelaPreco(tabelaPreco);
                }
                // A deactivated table whose record is not yet excluded is sent as excluded
                // whatever the dates, by clearing IntegracaoPedidoWeb on the object in memory.
                if (tabelaPrecoIntegracao != null && !tabelaPrecoIntegracao.Excluido && !tabelaPreco.Ativo)
                {
                    tabelaPreco.IntegracaoPedidoWeb = false;
                    AlterarTabelaPreco(tabelaPrecoIntegracao, tabelaPreco);
                }
                else if (tabelaPrecoIntegracao != null && tabelaPrecoIntegracao.DataIntegracao < tabelaPreco.DataAtualizacao)
                {
                    // Otherwise an update is sent only when the table changed after its last
                    // integration, and an inactive table is still forced to excluded.
                    if (!tabelaPreco.Ativo)
                        tabelaPreco.IntegracaoPedidoWeb = false;
                    AlterarTabelaPreco(tabelaPrecoIntegracao, tabelaPreco);                    
                }
            }
            catch (Exception exception)
            {
                _exceptionServico.InserirLogErro(exception.Message, _configuracao, Convert.ToInt64(tabelaPreco.Codigo), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.TabelaPreco);
            }
            
        }
        #endregion

        #region Chamadas the requisições

        /// <summary>
        /// Insere a tabela de preco no Mercos
        /// </summary>
        /// <param name="tabelaPreco">Tabela de preco</param>
        static void InserirTabelaPreco(Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPreco tabelaPreco)
        {
            _tabelaPrecoServico.InserirTabelaPrecoIntegracaoApi(PopularTabelaPrecoApi(tabelaPreco, _requisicaoApi.Inserir(PopularEntidadeIntegracao(tabelaPreco), Mivorio.MercosMobile.Requisicoes.Enumeradores.EnumIntegracoesUrls.TabelaPreco, tabelaPreco.Codigo)));
        }

        /// <summary>
        /// Realiza a chamada para a requisição que faz alteração de tabela de preco ja integrada, também realiza a integração do log de preço no banco dela.
        /// </summary>
        /// <param name="tabelaPrecoIntegracao">Tabela de preco integração</param>
        /// <param name="tabelaPreco">Tabela de preco</param>
        static void AlterarTabelaPreco(Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoApi tabelaPrecoIntegracao, Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPreco tabelaPreco)
        {
            // The return value of Alterar is ignored, so the local record is updated whenever the
            // call does not throw; an exception skips the local update.
            _requisicaoApi.Alterar(PopularEntidadeIntegracao(tabelaPreco), tabelaPrecoIntegracao.CodigoTabelaPrecoApi, EnumIntegracoesUrls.TabelaPreco);
            _tabelaPrecoServico.AtualizarTabelaPrecoIntegracaoApi(PopularTabelaPrecoApiAtualizar(tabelaPrecoIntegracao, tabelaPreco));
        }


        #endregion

        /// <summary>
        /// Retonar o tipo de tabela que vai ser enviado para o mercos
        /// </summary>
        /// <param name="tabelaPreco">Tabela de preco</param>
        static string VerificarTipoTabelaPreco(Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPreco tabelaPreco)
        {
            var itensTabela = _tabelaPrecoServico.BuscarTabelasPrecoItens(tabelaPreco.Codigo);

            // Any item at all makes the table a product table, whatever its percentages.
            if (itensTabela.Count > 0)
                return "P";

            // Equal percentages, including both zero, fall through to "D".
            if (tabelaPreco.PercentualAcrescimo > tabelaPreco.PercentualDesconto)
                return "A";
            else
                return "D";
        }
        #endregion     

        #region PUBLICO

        /// <summary>
        /// Responsavel por integrar uma tabela de preco com a API do Mercos
        /// </summary>
        /// <param name="contexto">Contexto do banco da integração</param>
        /// <param name="configuracao">Configuração da empresa</param>
        public static void IntegrarTabelaPreco(BancoContexto contexto, Configuracao configuracao)
        {
            // Each call replaces the shared state, so calls must not overlap.
            _configuracao = configuracao;
            _requisicaoApi = new RequisicoesApi<TabelaPrecoIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao, "v1");
            _tabelaPrecoServico = new BuscaTabelaPrecoServico(contexto);
            _exceptionServico = new ExceptionServico(contexto);

            _tabelaPrecoServico.BuscarTabelasPreco(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial).ForEach(x =>
            {
                ConfigurarIntegracao(x);
            });
        }

        #endregion


        #endregion
    }
}
