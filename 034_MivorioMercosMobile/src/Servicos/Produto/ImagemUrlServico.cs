/*
 * Sends product images for the configured company and filial to the Mercos API and marks them as
 * integrated locally. IntegrarImagemUrl sets the static fields that the helper methods read, loads
 * the pending image rows and passes each to InserirImagemUrlApi. A row may carry a base64 image,
 * an image code with a URL, or both. Each one present is sent as its own request, followed by its
 * own local update. Errors are logged per material under the ProdutoImagem service type and do not
 * stop the loop.
 */
using System;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Repositorio.Estoque.Cadastros;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Produto;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;

namespace Mivorio.MercosMobile.Servicos.Produto
{
    public static class ImagemUrlServico
    {
        private static Configuracao _configuracao;
        private static BancoContexto _contexto;
        private static RequisicoesApi<ImagemUrlIntegracao> _requisicaoApi;
        private static BuscaMaterialServico _materialServico;
        private static ExceptionServico _exceptionServico;

        private static void InserirImagemUrlApi(DadosMaterialImagemIntegracaoMercos materialIntegracao)
        {
            try
            {
                // Base64 path: after the upload, the material's photo integration date is stamped
                // with today's date formatted as yyyyMMdd.
                if(materialIntegracao.ImagemBase64 != null)
                {
                    _requisicaoApi.Inserir(PopularImagemIntegracao(materialIntegracao, true), EnumIntegracoesUrls.ImagemProduto, materialIntegracao.CodigoMaterial);
                    _contexto.ExecutarComando($"UPDATE TBL_MATERIAIS SET DT_INTEGRACAO_FOTO_MERCOS_MOBILE = '{DateTime.Now.ToString("yyyyMMdd")}' WHERE CD_MATERIAL = {materialIntegracao.CodigoMaterial}");
                }

                // URL path: after the upload, the stored image record is reloaded by its id. Its
                // update and Mercos integration dates are set to now, and it is saved again.
                if (materialIntegracao.CodigoImagem != null)
                {
                    _requisicaoApi.Inserir(PopularImagemIntegracao(materialIntegracao, false), EnumIntegracoesUrls.ImagemProduto, materialIntegracao.CodigoMaterial);

                    var consultaImagem = _materialServico.BuscarMaterialEcommerceImagemId(Convert.ToInt32(materialIntegracao.CodigoImagem));

                    consultaImagem.DataAtualizacao = DateTime.Now;
                    consultaImagem.DataIntegracaoMercosMobile = DateTime.Now;

                    _materialServico.AtualizarMaterialEcommmerceImagem(consultaImagem);
                }
            }
            catch (Exception e)
            {
                // Because both uploads share one try, a failure in the base64 upload skips the URL
                // upload for that material.
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(materialIntegracao.CodigoMaterial), TipoServicoIntegracao.ProdutoImagem);
            }
        }

        public static void IntegrarImagemUrl(BancoContexto contexto, Configuracao configuracao)
        {
            _configuracao = configuracao;
            _contexto = contexto;
            _requisicaoApi = new RequisicoesApi<ImagemUrlIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao);
            _materialServico = new BuscaMaterialServico(contexto);
            _exceptionServico = new ExceptionServico(contexto);

            var materiais = _materialServico.BuscarTodosMateriaisIntregracaoApiImagem(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
                        
 
            materiais.ForEach(x => 
            {
                InserirImagemUrlApi(x);
            });
        }

        /// <summary>
        /// The base64 flag makes exactly one of Url or ImagemBase64 non-null. Ordem is 1 for the
        /// main image and 0 otherwise.
        /// </summary>
        private static ImagemUrlIntegracao PopularImagemIntegracao(DadosMaterialImagemIntegracaoMercos material, bool base64)
        {
            return new ImagemUrlIntegracao()
            {
                CodigoPrduto = material.CodigoMaterialMercos,
                Url = base64 ?  null : material.UrlImagem,
                ImagemBase64 = base64 ?  material.ImagemBase64 : null,
                Ordem = Convert.ToInt64(material.ImagemPrincipal ? 1 : 0)
            };
        }
    }
}
