/*
 * Creates, updates and flags as deleted the configured filial's products in the Mercos API. For
 * each material it keeps a local MaterialIntegracaoApi record holding the remote id, the local
 * category and the integration date. IntegrarProduto sets the shared static fields, then sends
 * pending and integrated-inactive materials through IntegrarProdutoApi. After that, it marks the
 * materials listed for exclusion as deleted through AlterarProdutosApiExclusao. IntegrarProdutoApi
 * inserts when no local record exists, and updates when the material changed after the last
 * integration or its linked API category differs. If the API refuses to alter a product it
 * considers excluded, the product is created again under a new remote id.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Negocios.Faturamento.Pedidos;
using Mivorio.Empresarial.Repositorio.Estoque.Cadastros;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Produto;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;

namespace Mivorio.MercosMobile.Servicos.Produto
{
    public static class ProdutoServico
    {
        private static Configuracao _configuracao;
        private static BancoContexto _contexto;
        private static RequisicoesApi<ProdutoIntegracao> _requisicaoApi;
        private static BuscaMaterialServico _materialServico;
        private static CategoriaRepositorio _categoriaRepositorio;
        private static ExceptionServico _exceptionServico;
        

        private static void IntegrarProdutoApi(Material produto)
        {
            // Both lookups run before the try, so an exception raised here is not handled by this
            // method's catch.
            var consultaMaterialIntegracaoApi = _materialServico.BuscarMaterialIntegracaoApiCodigoMaterial(produto.Codigo, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
            int? codigoCategoriaApi = BuscaCodigoCategoriaProduto(produto.Codigo);

            try
            {
                // First integration: the id returned by the insert call becomes CodigoMaterialApi
                // in the new local record.
                if(consultaMaterialIntegracaoApi == null)
                {
                    _materialServico.InserirMaterialIntegracaoApi(
                        PopularMaterialIntegracaoApi
                        ((produto.Codigo,produto.Ativo),
                        _requisicaoApi.Inserir(PopularPropriedadesIntegracao(produto, codigoCategoriaApi), EnumIntegracoesUrls.Produto, produto.Codigo)));
                }
                else if (consultaMaterialIntegracaoApi.DataIntegracao < produto.DataAtualizacao || ValidaCategoriaVinculada(consultaMaterialIntegracaoApi, codigoCategoriaApi))
                {
                    // The update is addressed by the stored remote id. The local record is then
                    // re-read and refreshed with the current category, active flag and date.
                    _requisicaoApi.Alterar(PopularPropriedadesIntegracao(produto, codigoCategoriaApi), Convert.ToInt32(consultaMaterialIntegracaoApi.CodigoMaterialApi), EnumIntegracoesUrls.Produto);
                    _materialServico.AtualizarMaterialIntegracaoApi(
                        PopularMaterialIntegracaoApiAtualizar(
                        (produto.Codigo, produto.Ativo),
                        _materialServico.BuscarMaterialIntegracaoApiCodigoMaterial(produto.Codigo, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial)));
                }
            }
            catch (Exception e)
            {
                // Any error other than the excluded-product message is only logged. That message
                // instead triggers a full re-creation of the product.
                if (!e.Message.Contains(@"Não é permitido alterar um produto excluído."))
                {
                    _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(produto.Codigo), TipoServicoIntegracao.Produto);
                }
                else
                {
                    RealizarNovaIntegracaoMaterial(produto, consultaMaterialIntegracaoApi, BuscaCodigoCategoriaProduto(produto.Codigo));
                }
            }
        }

        /// <summary>
        /// Returns true when the category sent to the API must change. With no stored category, it
        /// is true only if a current API category exists. With a stored category whose mapping
        /// gives API code 7, a current code of 7 yields false, while 9 or null yields true. A
        /// stored category with no mapping always yields true.
        /// </summary>
        private static bool ValidaCategoriaVinculada(MaterialIntegracaoApi materialIntegracaoApi, int? codigoCategoriaApi)
        {
            int? constrolaCadastroCategoriaApiMaterial = materialIntegracaoApi.CodigoCategoria;

            if (!constrolaCadastroCategoriaApiMaterial.HasValue)
            {
                return codigoCategoriaApi.HasValue ? true : false;
            }

            var codigoCategoriaIntegracao = _categoriaRepositorio.BuscarCategoriaMaterialIntegracoesApi(Convert.ToInt32(materialIntegracaoApi.CodigoCategoria),
                                                                                                      _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            if (codigoCategoriaIntegracao != null)
            {
                constrolaCadastroCategoriaApiMaterial = codigoCategoriaIntegracao.CodigoCategoriaApi;
                return constrolaCadastroCategoriaApiMaterial != codigoCategoriaApi ? true : false;
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// Runs only when the existing local record holds a remote id. Every local record for the
        /// material is deleted, the product is inserted again, and a new local record is written if
        /// the API returned an id.
        /// </summary>
        private static void RealizarNovaIntegracaoMaterial(Material produto, MaterialIntegracaoApi materialIntegracao, int? codigoCategoriaApi)
        {
            try
            {
                if (materialIntegracao.CodigoMaterialApi != null)
                {
                    _materialServico.BuscarMateriaisIntegracaoApiCodigoMaterial(produto.Codigo, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial)
                        .ForEach(x =>
                    {
                        _materialServico.ExcluirMaterialIntegracaoApi(x);
                    });

                    var codigoIntegracao = _requisicaoApi.Inserir(PopularPropriedadesIntegracao(produto, codigoCategoriaApi), EnumIntegracoesUrls.Produto, produto.Codigo);

                    if (codigoIntegracao != null)
                    {
                        _materialServico.InserirMaterialIntegracaoApi(
                            PopularMaterialIntegracaoApi
                            ((produto.Codigo, produto.Ativo),
                            codigoIntegracao));
                    }
                }
            }
            catch (Exception e)
            {
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(produto.Codigo), TipoServicoIntegracao.Produto);
            }
        }

        /// <summary>
        /// Marks a product as excluded by sending its name, its remote id as the code and Excluido
        /// set to true. The local record is then set to inactive.
        /// </summary>
        private static void AlterarProdutosApiExclusao(int codigoMaterial, string nomeMaterial)
        {
            try
            {
                var consultaApi = _materialServico.BuscarMaterialIntegracaoApiFilial(codigoMaterial, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

                _requisicaoApi.Alterar(new ProdutoIntegracao
                {
                    Nome = nomeMaterial,
                    Codigo = consultaApi.CodigoMaterialApi.ToString(),
                    Excluido = true
                }, Convert.ToInt32(consultaApi.CodigoMaterialApi), EnumIntegracoesUrls.Produto);

                consultaApi.Ativo = false;
                _materialServico.AtualizarMaterialIntegracaoApi(consultaApi);

            }
            catch (Exception e)
            {
                // The excluded-product message is ignored here, because the product is already in
                // the state this method wants.
                if (!e.Message.Contains(@"Não é permitido alterar um produto excluído."))
                {
                    _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(codigoMaterial), TipoServicoIntegracao.Produto);
                }
            }
        }

        /// <summary>
        /// Resolves the material's first local category to its API category code. It returns null
        /// when the material has no category or the category has no integration mapping for this
        /// company/filial.
        /// </summary>
        private static int? BuscaCodigoCategoriaProduto(int codigoMaterial)
        {
            var consultaCategoria = new BuscaMaterialServico(_contexto).BuscarMaterialCategoriaId(codigoMaterial).FirstOrDefault()?.CodigoCategoria;

            if (consultaCategoria != null)
            {
                var consulta = new CategoriaRepositorio(_contexto).BuscarCategoriaMaterialIntegracoesApi(Convert.ToInt32(consultaCategoria), _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

                if (consulta != null)
                {
                    return new CategoriaRepositorio(_contexto).BuscarCategoriaMaterialIntegracoesApi(Convert.ToInt32(consultaCategoria),
                                                                _configuracao.CodigoEmpresa, _configuracao.CodigoFilial).CodigoCategoriaApi;
                }
            }

            return null;
        }

        private static int? BuscarMaterialCategoriaId(int codigoMaterial)
        {
            return new BuscaMaterialServico(_contexto).BuscarMaterialCategoriaId(codigoMaterial).FirstOrDefault()?.CodigoCategoria;
        }

        /// <summary>
        /// Decides which code identifies the product in the API. When the configuration enables
        /// intelligent codes, an empty intelligent code throws, so the product is logged as not
        /// integrated. Otherwise the numeric material code is used.
        /// </summary>
        private static string ValidarTipoCodigoProduto(Material material)
        {
            var configuracao = new PedidoServicoDepreciado(_contexto).BuscarConfiguracaoPedido(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            if (configuracao != null && configuracao.IntegrarProdutoCodigoInteligente)
            {
                if (!string.IsNullOrEmpty(material.CodigoInteligente))
                {
                    return material.CodigoInteligente.ToString();
                }
                else
                {
                    throw new Exception($@"Produto {material.Codigo} não integrado! Informar código inteligente no cadastro do produto.");
                }
            }
            else
            {
                return material.Codigo.ToString();
            }
        }

        private static string BuscarMaterialUnidadeId(int codigoUnidade)
        {
            return new BuscaMaterialUnidadeServico(_contexto).BuscarMaterialUnidadeId(codigoUnidade).Descricao;
        }        

        public static void IntegrarProduto(BancoContexto contexto, Configuracao configuracao)
        {
            _configuracao = configuracao;
            _contexto = contexto;
            _requisicaoApi = new RequisicoesApi<ProdutoIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao);
            _materialServico = new BuscaMaterialServico(_contexto);
            _categoriaRepositorio = new CategoriaRepositorio(_contexto);
            _exceptionServico = new ExceptionServico(_contexto);

            // Inactive materials that were already integrated are appended, so their inactive
            // state is also pushed through the update path.
            var consultaProdutosIntegrados = _materialServico.BuscarTodosMateriaisIntegracaoMercos(_configuracao.CodigoFilial);
            
            consultaProdutosIntegrados.AddRange(_materialServico.BuscarMateraisIntegradosInativos(_configuracao.CodigoFilial).ToList());

            consultaProdutosIntegrados.ForEach(x => 
            {
                IntegrarProdutoApi(x);
            });

            // Exclusions run only after all inserts and updates have finished.
            var produtosExcluidos = _materialServico.BuscarTodosMateriaisEmpresarialExcluirMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            produtosExcluidos.ForEach(x =>
            {
                AlterarProdutosApiExclusao(x.CodigoMaterial, x.NomeProduto);
            });

        }

        /// <summary>
        /// Returns false when the unit description, upper-cased, is CAIXA or CX, and true
        /// otherwise. For example, "cx" becomes "CX" and gives false, while "UN" gives true.
        /// </summary>
        private static bool ValidarPesoDimensoesUnitario(Material dado)
        {
            var validacaoPesoDimensoes = new List<string>()
            {
                "CAIXA",
                "CX"
            };

            var descricaoUnidadeMaterial = new BuscaMaterialUnidadeServico(_contexto).BuscarMaterialUnidadeId(dado.CodigoUnidade);

            return validacaoPesoDimensoes.Contains(descricaoUnidadeMaterial.Descricao.ToUpper()) ? false : true;
        }

        /// <summary>
        /// The name is cut to 100 characters. The product is sent as active only when it is both
        /// active and enabled for web orders, and the IPI type is fixed to "P".
        /// </summary>
        private static ProdutoIntegracao PopularPropriedadesIntegracao(Material dado, int? codigoCategoria)
        {
            return new ProdutoIntegracao()
            {

                Nome = dado.Descricao.Length > 100 ? dado.Descricao.Substring(0, 100) : dado.Descricao,
                PrecoTabela = dado.ValorVenda,
                PrecoMinimo = dado.ValorMinimoVenda,
                Codigo = ValidarTipoCodigoProduto(dado),
                Comissao = ObterComissao(dado.PercentualComissao),
                Ipi = dado.AliquotaIpi,
                TipoIpi = "P",
                SubstituicaoTributaria = null,
                Moeda = 0,
                Unidade = BuscarMaterialUnidadeId(dado.CodigoUnidade),
                SaldoEstoque = null,
                Observacoes = dado.ObservacaoNf,
                GradeCores = null,
                GradeTamanhos = null,
                Excluido = false,
                Ativo = dado.Ativo && dado.IntegracaoPedidoWeb,
                Categoria = codigoCategoria,
                CodigoNcm = dado.CodigoNcm,
                Mutiplo = null,
                PesoBruto = dado.PesoBruto,
                Largura = dado.Largura,
                Altura = dado.Altura,
                Comprimento = dado.Comprimento,
                PesoDimensoesUnitario = ValidarPesoDimensoesUnitario(dado)
            };
        }

        /// <summary>
        /// A commission of zero or less is sent as null rather than 0.
        /// </summary>
        private static decimal? ObterComissao(decimal percentualComissao)
        {
            return percentualComissao > 0 ? percentualComissao : (decimal?)null;
        }

        /// <summary>
        /// Stores the local category id, not the API code. ValidaCategoriaVinculada maps it through
        /// the category table before comparing it with the current API code.
        /// </summary>
        private static MaterialIntegracaoApi PopularMaterialIntegracaoApi((int codigoMaterial, bool ativo) dado, string codigoIntegracao)
        {
            return new MaterialIntegracaoApi()
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoMaterial = dado.codigoMaterial,
                CodigoMaterialApi = Convert.ToInt32(codigoIntegracao),
                CodigoCategoria = BuscarMaterialCategoriaId(dado.codigoMaterial),
                Ativo = dado.ativo,
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Mutates the passed record in place and returns that same instance. CodigoMaterialApi is
        /// left unchanged.
        /// </summary>
        private static MaterialIntegracaoApi PopularMaterialIntegracaoApiAtualizar((int codigoMaterial, bool ativo) dados, MaterialIntegracaoApi materialIntegracao)
        {
            materialIntegracao.CodigoEmpresa = _configuracao.CodigoEmpresa;
            materialIntegracao.CodigoFilial = _configuracao.CodigoFilial;
            materialIntegracao.CodigoCategoria = BuscarMaterialCategoriaId(dados.codigoMaterial);
            materialIntegracao.Ativo = dados.ativo;
            materialIntegracao.DataIntegracao = DateTime.Now;

            return materialIntegracao;
        }
    }
}
