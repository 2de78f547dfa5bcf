/*
 * Exports product discount promotions to the remote API and keeps a local link table that maps
 * each promotion to its remote id. IntegrarPromocoes first stores the configuration and services
 * in static fields, then runs ConfigurarIntegracao for each promotional material.
 * ConfigurarIntegracao looks up the product's remote code. It then inserts a new remote promotion
 * when there is no link row, or updates the existing one. Each remote call comes before the
 * matching link-table write, so a failed call leaves the table unchanged and is logged as an
 * error.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Repositorio.Estoque;
using Mivorio.Empresarial.Repositorio.Estoque.Cadastros;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Financeiro;
using Mivorio.MercosMobile.Entidades.Promocao;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using System;

namespace Mivorio.MercosMobile.Requisicoes.Financeiro
{
    public static class PromocaoServico
    {
        /// <summary>
        /// These static fields are shared by all helpers and are only set by IntegrarPromocoes, so
        /// each call replaces the state of the previous one.
        /// </summary>
        private static Configuracao _configuracao;
        private static RequisicoesApi<PromocaoIntegracao> _requisicaoApi;
        private static BuscaPromocoesServico _promocoesServico;
        private static BuscaMaterialServico _materialServico;
        private static ExceptionServico _exceptionServico;

        /// <summary>
        /// Método que irá popular a interface de PromocaoIntegracao
        /// </summary>
        private static PromocaoIntegracao PopularEntidadeIntegracao(MaterialPromocao produto, long codigoMaterialApi)
        {
            // Excluido is true when the product is no longer flagged for web orders, and null
            // otherwise. Name and URL come from the material code: for material 123 they are
            // "Promocao - Cod 123" and "promocao-123".
            return new PromocaoIntegracao
            {
                Excluido = !produto.IntegracaoPedidosWeb ? true : (bool?)null,
                Nome = $"Promocao - Cod {produto.CodigoMaterial.ToString()}",
                DataInicial = produto.DataInicio.ToString("yyyy-MM-dd"),
                DataFinal = produto.DataFim.ToString("yyyy-MM-dd"),
                UrlPromocao = $"promocao-{produto.CodigoMaterial.ToString()}",
                MateriaisPromocao = new System.Collections.Generic.List<MaterialPromocaoIntegracao>()
                {
                    new MaterialPromocaoIntegracao()
                    { 
                        // Each promotion carries exactly one product: the remote product code with
                        // the product's discount percentage.
                        CodigoProduto = codigoMaterialApi,
                        Desconto = produto.PercentualDesconto
                    }
                }
            };
        }

        /// <summary>
        /// Método que irá popular a tabela de integração com os dados da promoção
        /// </summary>
        private static MaterialPromocaoApi PopularPromocaoIntegracaoApi(MaterialPromocao produto, long codigoMaterialApi, string codigoPromocaoIntegracao)
        {
            // Convert.ToInt64 turns a null return into 0 and throws on an empty or non-numeric
            // string. ConfigurarIntegracao's catch logs that exception after the remote promotion
            // was already created.
            return new MaterialPromocaoApi
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoMaterialApi = codigoMaterialApi,
                CodigoPromocaoApi = Convert.ToInt64(codigoPromocaoIntegracao),
                Excluido = !produto.IntegracaoPedidosWeb,
                CodigoIdMateriaisPromocao = produto.CodigoId,
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Método que irá popular o material de integração api a ser atualizado
        /// </summary>
        private static MaterialPromocaoApi PopularPromocaoAtualizar(MaterialPromocaoApi materialPromocaoIntegracao, MaterialPromocao produto, string codigoPromocaoIntegracao)
        {
            // Alterar can return no id. In that case the stored remote promotion id is kept and
            // not overwritten.
            if(!(codigoPromocaoIntegracao is null) && codigoPromocaoIntegracao != "")
            {
                materialPromocaoIntegracao.CodigoPromocaoApi = Convert.ToInt64(codigoPromocaoIntegracao);
            }
            materialPromocaoIntegracao.CodigoFilial = _configuracao.CodigoFilial;
            materialPromocaoIntegracao.CodigoEmpresa = _configuracao.CodigoEmpresa;
            materialPromocaoIntegracao.Excluido = !produto.IntegracaoPedidosWeb;
            materialPromocaoIntegracao.CodigoIdMateriaisPromocao = produto.CodigoId;
            materialPromocaoIntegracao.DataIntegracao = DateTime.Now;

            return materialPromocaoIntegracao;
        }

        /// <summary>
        /// Método que irá verificar se a promoção deverá ser inserida, alterada ou excluída
        /// </summary>
        private static void ConfigurarIntegracao(MaterialPromocao produto)
        {
            // This lookup runs outside the try block, so any exception here (for example, a
            // material code beyond the Int32 range) leaves IntegrarPromocoes instead of being
            // logged.
            var materialApi = _materialServico.BuscarMaterialIntegracaoApiFilial(Convert.ToInt32(produto.CodigoMaterial), _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            // Products with no remote code, or with a discount of 0 or less, are skipped entirely:
            // nothing is inserted, updated or logged.
            if (materialApi is object && materialApi?.CodigoMaterialApi != null  && produto.PercentualDesconto > 0)
            {
                try
                {
                    var materialPromocaoIntegracaoApi = _promocoesServico.BuscarMateriaisPromocaoIntegracaoApi(materialApi.CoigoId, produto.CodigoId, _configuracao.CodigoFilial);
                    // A product with no link row that is not flagged for web orders is neither
                    // sent nor recorded.
                    if (materialPromocaoIntegracaoApi is null && produto.IntegracaoPedidosWeb)
                    {
                        // The remote insert runs first and its returned id is stored in the new
                        // link row. The link row's CodigoMaterialApi receives the material's
                        // CoigoId, while the request body uses CodigoMaterialApi.
                        _promocoesServico.InserirPromocaoIntegracaoApi(PopularPromocaoIntegracaoApi(produto, materialApi.CoigoId, _requisicaoApi.Inserir(PopularEntidadeIntegracao(produto, (long)materialApi.CodigoMaterialApi), EnumIntegracoesUrls.Promocao, produto.CodigoMaterial)));
                    }
                    // Runs only when a link row already existed, because after an insert the local
                    // variable is still null. This update is also sent when the web flag was
                    // turned off, and then the payload carries Excluido true.
                    if (materialPromocaoIntegracaoApi != null)
                    {
                        _promocoesServico.AtualizarPromocaoIntegracaoApi(PopularPromocaoAtualizar(materialPromocaoIntegracaoApi, produto,
                            _requisicaoApi.Alterar(PopularEntidadeIntegracao(produto,
                            (long)materialApi.CodigoMaterialApi),
                            materialPromocaoIntegracaoApi.CodigoPromocaoApi,
                            EnumIntegracoesUrls.Promocao)));
                    }
                }
                catch (Exception ex)
                {
                    // The error is logged against the material code and the loop goes on with the
                    // next promotion.
                    _exceptionServico.InserirLogErro(ex.Message, _configuracao, Convert.ToInt64(produto.CodigoMaterial), TipoServicoIntegracao.ExportacaoPromocao);
                }
            }
        }  

        /// <summary>
        /// Método que irá instanciar os serviços e as configurações que serão utilizadas no processamento
        /// </summary>
        public static void IntegrarPromocoes(BancoContexto contexto, Configuracao configuracao)
        {
            _configuracao = configuracao;
            // The application token, company token, homologation flag and "v1" are all passed to
            // the request client.
            _requisicaoApi = new RequisicoesApi<PromocaoIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao, "v1");
            _promocoesServico = new BuscaPromocoesServico(contexto);
            _materialServico = new BuscaMaterialServico(contexto);
            _exceptionServico = new ExceptionServico(contexto);

            // Each promotional material is processed on its own. A failure inside the try block
            // only affects that item.
            _promocoesServico.BuscarMateriaisPromocao().ForEach(x =>
            {
                ConfigurarIntegracao(x);
            });

        }
    }
}
