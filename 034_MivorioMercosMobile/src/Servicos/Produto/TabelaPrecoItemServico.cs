/*
 * Pushes price-table items from the local database to the Mercos API for one company and branch,
 * and keeps a local integration record for each item sent. IntegrarTabelaPrecoItem fills the
 * static fields and then works in three passes. First, each local item is inserted remotely when
 * it has no integration record and its material is active, or updated when it changed after its
 * last integration. Second, excluded/reactivated flags are copied onto the integration records.
 * Third, any record whose material has left its price table is sent with price 0 and marked
 * excluded. Every helper reads the static fields, so IntegrarTabelaPrecoItem must run first.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Repositorio.Estoque.Cadastros;
using Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Produto.TabelaPreco;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using System;
using System.Linq;

namespace Mivorio.MercosMobile.Servicos.Produto
{
    public static class TabelaPrecoItemServico
    {
        #region Atributos
        /// <summary>
        /// Replaced on every IntegrarTabelaPrecoItem call; the private methods read these fields
        /// and find them null before the first call.
        /// </summary>
        static Configuracao _configuracao = null;
        static RequisicoesApi<TabelaPrecoProdutoIntegracao> _requisicaoApi = null;
        static BuscaTabelaPrecoServico _tabelaPrecoServico = null;
        static ExceptionServico _exceptionServico = null;
        static BuscaMaterialServico _materialServico = null;

        #endregion

        #region Métodos

        #region Privados

        #region Populando Objetos

        /// <summary>
        /// Builds the payload sent to Mercos; CodigoMaterialApi is converted to long, so it must
        /// hold a numeric value or the conversion throws inside the caller's try block.
        /// </summary>
        static TabelaPrecoProdutoIntegracao PopularEntidadeIntegracao(Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialIntegracaoApi materialIntegracaoApi, long tabelaPrecoApiCodigoTabelaPrecoApi, decimal? tabelaPrecoItemValorUnitario)
        {
            TabelaPrecoProdutoIntegracao tabelaPreco = new TabelaPrecoProdutoIntegracao();

            // Excluido is only ever set to true here; for an active material it keeps the new
            // object's default.
            if (!materialIntegracaoApi.Ativo)
            {
                tabelaPreco.Excluido = true;
            }

            tabelaPreco.CodigoMaterialId = Convert.ToInt64(materialIntegracaoApi.CodigoMaterialApi);
            tabelaPreco.CodigoTabelaId = tabelaPrecoApiCodigoTabelaPrecoApi;
            tabelaPreco.Preco = tabelaPrecoItemValorUnitario;

            return tabelaPreco;
        }

        /// <summary>
        /// Builds the integration record saved after a successful insert, where
        /// codigoItemTabelaPrecoApi is the string returned by the insert call. The item's Codigo
        /// goes into CodigoIdTabelaPrecoApi, the same value VerificarItemJaIntegradoApi later
        /// passes to BuscarTabelaPrecoItemIntegracaoApi to find this record.
        /// </summary>
        static Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItemApi PopularTabelaPrecoApi(Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialIntegracaoApi materialIntegracaoApi, int tabelaPrecoApiCodigo, string codigoItemTabelaPrecoApi)
        {
            return new Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItemApi()
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoItemTabelaPrecoApi = Convert.ToInt64(codigoItemTabelaPrecoApi),
                CodigoIdMaterialApi = materialIntegracaoApi.CoigoId,
                CodigoIdTabelaPrecoApi = tabelaPrecoApiCodigo,
                Excluido = (!materialIntegracaoApi.Ativo),
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Changes and returns the same instance it receives. Only company, branch, exclusion flag
        /// and timestamp are rewritten; the remote item code and the table and material keys stay
        /// as they were.
        /// </summary>
        static Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItemApi PopularTabelaPrecoApiAtualizar(Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItemApi tabelaPrecoItemIntegracao, Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialIntegracaoApi materialIntegracaoApi)
        {
            tabelaPrecoItemIntegracao.CodigoEmpresa = _configuracao.CodigoEmpresa;
            tabelaPrecoItemIntegracao.CodigoFilial = _configuracao.CodigoFilial;
            tabelaPrecoItemIntegracao.Excluido = (!materialIntegracaoApi.Ativo);
            // This timestamp is what later runs compare with the item's DataAtualizacao, so an
            // item that has not changed since is not sent again.
            tabelaPrecoItemIntegracao.DataIntegracao = DateTime.Now;

            return tabelaPrecoItemIntegracao;
        }

        #endregion

        #region Configurando integração

        /// <summary>
        /// Inseri o item no Mercos  ou realiza a alteração quando ja foi integrado.
        /// </summary>
        /// <param name="tabelaPrecoItem">Entidade trazida do ecf pela query.</param>
        static void VerificarItemJaIntegradoApi(Empresarial.BD.Tabelas.MercosMobile.DadosTabelaPrecoItem tabelaPrecoItem)
        {
            // This lookup is outside the try block, so an exception here is not logged per item
            // and leaves the loop in IntegrarTabelaPrecoItem.
            var materialIntegracaoApi = _materialServico.BuscarMaterialIntegracaoApiFilial(tabelaPrecoItem.CodigoMaterial, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            if (materialIntegracaoApi != null)
            {
                // Items whose material has no Mercos code are skipped, because the payload needs
                // that code as CodigoMaterialId.
                if (materialIntegracaoApi.CodigoMaterialApi != null)
                {
                    try
                    {
                        var tabelaPrecoItemIntegracao = _tabelaPrecoServico.BuscarTabelaPrecoItemIntegracaoApi(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, materialIntegracaoApi.CoigoId, Convert.ToInt64(tabelaPrecoItem.Codigo));

                        // With no integration record and an inactive material, neither branch
                        // runs, so the item is never sent.
                        if (tabelaPrecoItemIntegracao == null && materialIntegracaoApi.Ativo)
                        {
                            InserirTabelaPrecoItem(materialIntegracaoApi, tabelaPrecoItem);
                        }

                        // Both conditions test the record against null in opposite ways, so at
                        // most one branch runs. An existing record is updated only when the local
                        // item changed after DataIntegracao, which the update then moves to now.
                        if (tabelaPrecoItemIntegracao != null && tabelaPrecoItem.DataAtualizacao > tabelaPrecoItemIntegracao.DataIntegracao)
                        {
                            AlterarTabelaPrecoItem(materialIntegracaoApi, tabelaPrecoItemIntegracao, tabelaPrecoItem.CodigoTabelaPrecoApi, tabelaPrecoItem.ValorUnitario);
                        }
                    }
                    catch (Exception e)
                    {
                        _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(materialIntegracaoApi.CodigoMaterialApi), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.MercosProduto);
                    }                    
                }
            }
        }

        #endregion

        #region Validar Tabelas Preços Itens Excluídas/Reativadas

        /// <summary>
        /// Método que atualiza o log de exclusão(Deletar ou Reativar) dos itens das tabelas de preco.
        /// </summary>
        /// <param name="tabelaPrecoItem">Item de tabela de preco da integração</param>
        /// <param name="statusItem">Status do item (Ativo/Desativado)</param>
        static void AtualizarLogItensTabelaExcluidaReativada(Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItemApi tabelaPrecoItem, bool statusItem)
        {
            // A throwaway material that only carries the status; PopularTabelaPrecoApiAtualizar
            // reads just its Ativo flag. No API request is made here, only the local record is
            // updated.
            var materialIntegracaoApi = new Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialIntegracaoApi();
            materialIntegracaoApi.Ativo = statusItem;

            _tabelaPrecoServico.AtualizarTabelaPrecoItemIntegracaoApi(PopularTabelaPrecoApiAtualizar(tabelaPrecoItem, materialIntegracaoApi));
        }

        /// <summary>
        /// Verifica os itens das tabelas preço que foram excluidos/reativados.
        /// </summary>
        static void ValidarItensTabelaPrecosExcluidasReativadas()
        {
            //Deleta o Item na tabela de log da integração
            _tabelaPrecoServico.BuscarItensTabelasPrecoExcluidasReativadasApi(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, false).ForEach(x =>
            {
                // Items from the false query get Excluido set to true on their integration record.
                AtualizarLogItensTabelaExcluidaReativada(x, false);
            });

            //Atualiza o Item na tabela de log da integração
            _tabelaPrecoServico.BuscarItensTabelasPrecoExcluidasReativadasApi(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, true).ForEach(x =>
            {
                // Items from the true query get Excluido set back to false. This pass runs after
                // the exclusion pass, so if both queries returned the same record it would end up
                // not excluded.
                AtualizarLogItensTabelaExcluidaReativada(x, true);
            });

        }

        #endregion

        #region Validação Itens Excluídos Na Tabela De Preço - Sistema

        /// <summary>
        /// Buscar os itens de preços que foram excluidos no sistema pelo banco da integração.
        /// </summary>
        static void ValidarItensExcluidosTabelaPreco()
        {
            // Only records not yet excluded are checked, so an item removed once is not removed
            // again on later runs.
            _tabelaPrecoServico.BuscarTabelaPrecoItensIntegracaoApi(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial).Where(x => x.Excluido == false).ToList().ForEach(x =>
            {
                ValidarItemExluidoTabelaPrecoSistema(x);
            });
        }

        /// <summary>
        /// Método que verifica um item de preço da integração, com a mesma tabela de preço e material, caso não exista ele é apagado do mercos e do banco de integração.
        /// </summary>
        static void ValidarItemExluidoTabelaPrecoSistema(Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItemApi tabelaPrecoItemApi)
        {
            // Both lookups are outside the try block; when either returns null the record is left
            // unchanged.
            var tabelaPrecoApi = _tabelaPrecoServico.BuscarTabelaPrecoIntegracaoApiId(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, tabelaPrecoItemApi.CodigoIdTabelaPrecoApi);

            var materialIntegracaoApi = _materialServico.BuscarMaterialIntegracaoApiId(tabelaPrecoItemApi.CodigoIdMaterialApi);

            if (tabelaPrecoApi != null && materialIntegracaoApi != null)
            {
                try
                {
                    // Looks in the local price table's items for one with the same material; its
                    // absence means the item was removed locally.
                    var itemTabelaPreco = _tabelaPrecoServico.BuscarTabelasPrecoItens(tabelaPrecoApi.CodigoTabelaPreco).FirstOrDefault(x => x.CodigoMaterial == materialIntegracaoApi.CodigoMaterial);

                    if(itemTabelaPreco == null)
                    {
                        // Setting Ativo to false makes both the payload and the updated record
                        // carry Excluido; the price is sent as 0.
                        materialIntegracaoApi.Ativo = false;

                        AlterarTabelaPrecoItem(materialIntegracaoApi, tabelaPrecoItemApi, tabelaPrecoApi.CodigoTabelaPrecoApi, 0);
                    }
                }
                catch (Exception e)
                {
                    _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(materialIntegracaoApi.CodigoMaterialApi), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.MercosProduto);
                }
            }

        }

        #endregion

        #region Chamadas the requisições

        
        /// <summary>
        /// Insere o item da tabela de preco no Mercos.
        /// </summary>
        /// <param name="materialIntegracaoApi">codigo do material integrado na API</param>
        /// <param name="tabelaPrecoItem">item da tabela de preco</param>
        static void InserirTabelaPrecoItem(Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialIntegracaoApi materialIntegracaoApi, Empresarial.BD.Tabelas.MercosMobile.DadosTabelaPrecoItem tabelaPrecoItem)
        {
            // Steps run inside out: build the payload, call Inserir, and turn its returned code
            // into the local record to save. If Inserir throws, nothing is saved locally, so the
            // next run tries the insert again.
            _tabelaPrecoServico.InserirTabelaPrecoItemIntegracaoApi(PopularTabelaPrecoApi(materialIntegracaoApi, tabelaPrecoItem.Codigo, _requisicaoApi.Inserir(PopularEntidadeIntegracao(materialIntegracaoApi, tabelaPrecoItem.CodigoTabelaPrecoApi, tabelaPrecoItem.ValorUnitario), EnumIntegracoesUrls.ProdutoTabelaPreco, tabelaPrecoItem.CodigoTabelaPreco)));
        }

        /// <summary>
        /// Alterar o item na tabela de preco no Mercos.
        /// </summary>
        /// <param name="materialIntegracaoApi">codigo do material integrado na API</param>
        /// <param name="tabelaPrecoItemIntegracao">item da tabela de preco</param>
        static void AlterarTabelaPrecoItem(Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialIntegracaoApi materialIntegracaoApi, Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItemApi tabelaPrecoItemIntegracao, long tabelaPrecoApiCodigoTabelaPrecoApi, decimal? tabelaPrecoItemValorUnitario)
        {
            // The local record is updated only when Alterar returns null or an empty string. For
            // any other result DataIntegracao stays old, so the item is sent again on the next
            // run.
            if (string.IsNullOrEmpty(_requisicaoApi.Alterar(PopularEntidadeIntegracao(materialIntegracaoApi, tabelaPrecoApiCodigoTabelaPrecoApi, tabelaPrecoItemValorUnitario), tabelaPrecoItemIntegracao.CodigoItemTabelaPrecoApi, EnumIntegracoesUrls.ProdutoTabelaPreco)))
            {
                _tabelaPrecoServico.AtualizarTabelaPrecoItemIntegracaoApi(PopularTabelaPrecoApiAtualizar(tabelaPrecoItemIntegracao, materialIntegracaoApi));
            }
        }

        #endregion

        #endregion

        #region Publicos

        /// <summary>
        /// Responsavel por integrar um item de tabela de preco com a API do Mercos
        /// </summary>
        /// <param name="contexto">Contexto do banco da integração</param>
        /// <param name="configuracao">Configuração da empresa</param>
        public static void IntegrarTabelaPrecoItem(BancoContexto contexto, Configuracao configuracao)
        {
            // Each call replaces all shared state, so calls must not overlap.
            _configuracao = configuracao;
            _requisicaoApi = new RequisicoesApi<TabelaPrecoProdutoIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao, "v1");
            _tabelaPrecoServico = new BuscaTabelaPrecoServico(contexto);
            _exceptionServico = new ExceptionServico(contexto);
            _materialServico = new BuscaMaterialServico(contexto); 

            // The passes run in a fixed order. The removal check in
            // ValidarItensExcluidosTabelaPreco reads the integration records after the inserts and
            // flag updates made by the earlier passes.
            _tabelaPrecoServico.BuscarItensTabelasPrecoIntegracaoApi(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial).ForEach(x =>
            {
                VerificarItemJaIntegradoApi(x);
            });
            ValidarItensTabelaPrecosExcluidasReativadas();
            ValidarItensExcluidosTabelaPreco();
        }
        #endregion

        #endregion
    }
}
