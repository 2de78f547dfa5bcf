/*
 * Mirrors local product categories to the remote API and keeps a local mapping table from local
 * code to remote code, with the time of the last sync. The public IntegrarCategoria stores the
 * configuration, request client, repository and logger in static fields, then loads the categories
 * selected for integration and walks each one. Every private method reads those static fields, so
 * that entry point must run first. Each category is handled only after its parent chain, so a
 * parent's remote code is already mapped when a child is inserted. New active categories are
 * inserted, mapped categories changed since their last sync are updated, and inactive mapped ones
 * are sent as deleted and then unmapped.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Repositorio.Estoque.Cadastros;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Produto;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using Mivorio.MercosMobile.Servicos.Enumeradores;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.MercosMobile.Servicos.Produto
{
    public static class CategoriaServico
    {
        static Configuracao _configuracao;
        static RequisicoesApi<CategoriaIntegracao> _categoriaRequisicoes;
        static CategoriaRepositorio _categoriaRepositorio;
        static ExceptionServico _exceptionServico;

        /// <summary>
        /// Builds the mapping row after a successful insert. DataIntegracao is set to now, so the
        /// category is re-sent only once its DataAtualizacao passes that moment.
        /// </summary>
        private static CategoriaMaterialIntegracoesApi PopularInserirCategoriaMaterialIntegracoesApi(Categoria categoria)
        {
            return new CategoriaMaterialIntegracoesApi()
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoCategoria = categoria.CodigoCategoria,
                CodigoCategoriaApi = categoria.CodigoCategoriaEcommerce,
                CodigoCategoriaPai = categoria.CodigoCategoriaPai,
                Excluido = !categoria.Ativo,
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Only Inserir and Alterar fill fields; any other method returns an empty request object.
        /// </summary>
        private static CategoriaIntegracao PopularCategoriaIntegracao(Categoria dado, EnumMetodoIntegracao metodoIntegracao)
        {
            var integracao = new CategoriaIntegracao();
            if (metodoIntegracao == EnumMetodoIntegracao.Inserir)
            {
                GerarPropriedadesInserir(ref integracao, dado);
            }

            if (metodoIntegracao == EnumMetodoIntegracao.Alterar)
            {
                GerarPropriedadesAlterar(ref integracao, dado);
            }

            return integracao;
        }

        /// <summary>
        /// On insert the parent's stored remote code is sent as the parent code.
        /// </summary>
        private static void GerarPropriedadesInserir(ref CategoriaIntegracao integracao, Categoria dado)
        {
            integracao.Nome = dado.DescricaoCategoria;
            integracao.Excluido = !dado.Ativo;
            // If the parent has no mapping row, CodigoCategoriaPai stays at its default and the
            // category is sent without a parent code.
            var integracaoPai = _categoriaRepositorio
                .BuscarCategoriaMaterialIntegracoesApi(Convert.ToInt32(dado.CodigoCategoriaPai), _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
            if (integracaoPai != null)
            {
                integracao.CodigoCategoriaPai = integracaoPai.CodigoCategoriaApi;
            }
        }

        /// <summary>
        /// Updates send only the name and the deleted flag, so a changed parent is not sent here.
        /// </summary>
        private static void GerarPropriedadesAlterar(ref CategoriaIntegracao integracao, Categoria dado)
        {
            integracao.Nome = dado.DescricaoCategoria;
            integracao.Excluido = !dado.Ativo;
        }

        private static void IntegrarCategoria(Categoria categoria, List<Categoria> listaCategorias, Configuracao configuracao)
        {
            // Parents are looked up only within the loaded list; a parent outside it is not
            // integrated by this call.
            var categoriaPai = listaCategorias.FirstOrDefault(x => x.CodigoCategoria == categoria.CodigoCategoriaPai);
            if (categoriaPai != null)
            {
                IntegrarCategoria(categoriaPai, listaCategorias, configuracao);
            }

            // This lookup sits outside the try below, so an exception here is not logged per
            // category and ends the ForEach.
            var categoriaIntegradaApi = _categoriaRepositorio
                .BuscarCategoriaMaterialIntegracoesApi(categoria.CodigoCategoria, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            try
            {
                if (categoriaIntegradaApi == null)
                {
                    // A category that was never synced and is inactive is skipped, since there is
                    // nothing remote to delete.
                    if (categoria.Ativo)
                    {
                        InserirCategoria(categoria);
                    }
                }
                else
                {
                    // Example: with DataIntegracao at 10:00 and DataAtualizacao at 10:05, an
                    // update is sent; edits dated before 10:00 are ignored. A parent visited again
                    // later in the loop also lands here and is re-sent only under this rule.
                    if (categoria.DataAtualizacao > categoriaIntegradaApi.DataIntegracao)
                    {
                        AlterarCategoria(categoria, categoriaIntegradaApi);
                    }
                }
            }
            catch (Exception ex)
            {
                // Logged with the category code, so one failing category does not stop the others.
                _exceptionServico.InserirLogErro(ex.Message, _configuracao, Convert.ToInt64(categoria.CodigoCategoria), TipoServicoIntegracao.IntegracaoCategoria);
            }
        }

        private static void AlterarCategoria(Categoria categoria, CategoriaMaterialIntegracoesApi categoriaIntegradaApi)
        {
            // The remote code comes from the mapping row and serves as the id of the remote record
            // to alter.
            categoria.CodigoCategoriaEcommerce = categoriaIntegradaApi.CodigoCategoriaApi;

            var alterar = _categoriaRequisicoes.Alterar(PopularCategoriaIntegracao(categoria, EnumMetodoIntegracao.Alterar), Convert.ToInt32(categoria.CodigoCategoriaEcommerce), EnumIntegracoesUrls.Categoria);
            // An empty or null response counts as success. Any other text leaves the mapping
            // untouched, so the update is attempted again on the next run.
            if (string.IsNullOrEmpty(alterar))
            {
                var integracaoCategoria = _categoriaRepositorio
                .BuscarCategoriaMaterialIntegracoesApi(categoria.CodigoCategoria, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

                integracaoCategoria.DataIntegracao = DateTime.Now;

                // The row is deleted rather than updated, so a category reactivated later has no
                // mapping and goes through InserirCategoria again.
                if (!categoria.Ativo)
                {
                    _categoriaRepositorio.RemoverCategoriaMaterialIntegracoesApi(integracaoCategoria);
                    return;
                }
                _categoriaRepositorio.AtualizarCategoriaMaterialIntegracoesApi(integracaoCategoria);
            }
        }

        private static void InserirCategoria(Categoria categoria)
        {
            var codigoRetorno = _categoriaRequisicoes.Inserir(PopularCategoriaIntegracao(categoria, EnumMetodoIntegracao.Inserir),
                                                              EnumIntegracoesUrls.Categoria,
                                                              categoria.CodigoCategoria);

            // The response is taken as the new remote id. For example, "57" stores 57 and adds the
            // mapping row, while an empty response, "0" or a negative value stores nothing.
            // Non-numeric text makes Convert throw, and IntegrarCategoria logs it.
            if (!string.IsNullOrEmpty(codigoRetorno) && Convert.ToInt64(codigoRetorno) > 0)
            {
                categoria.CodigoCategoriaEcommerce = Convert.ToInt32(codigoRetorno);
                _categoriaRepositorio.InserirCategoriaMaterialIntegracoesApi(PopularInserirCategoriaMaterialIntegracoesApi(categoria));
            }
        }

        public static void IntegrarCategoria(BancoContexto contexto, Configuracao configuracao)
        {
            _configuracao = configuracao;
            _categoriaRequisicoes = new RequisicoesApi<CategoriaIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao);
            _categoriaRepositorio = new CategoriaRepositorio(contexto);
            _exceptionServico = new ExceptionServico(contexto);
            var listaCategorias = _categoriaRepositorio.BuscarTodasCategoriasIntegracaoMercosMobile();

            listaCategorias.ForEach(x =>
            {
                // Each category goes to the recursive overload with the same list, so its parents
                // can be found and integrated first.
                IntegrarCategoria(x, listaCategorias, _configuracao);
            });
        }
    }
}
