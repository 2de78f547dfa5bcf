/*
 * Pushes ICMS-ST tax settings for the configured filial's materials to the Mercos API. It also
 * keeps a local MaterialIcmsStIntegracaoApi record for each pushed setting, so later runs can tell
 * what changed. IntegrarIcmsSt stores the context and configuration in static fields that every
 * other method reads, so it must run first; it then loads the pending tax rows and hands each one
 * to Integracao. Integracao inserts a setting when no local record matches, or deletes and
 * re-inserts it when the material data changed after the last integration. When no rows are
 * pending, ValidarExclusaoTributacoes may instead remove settings that were pushed earlier.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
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
    public static class IcmStServico
    {
        /// <summary>
        /// Shared state, overwritten on every IntegrarIcmsSt call; the private methods assume these
        /// were assigned by that call.
        /// </summary>
        private static Configuracao _configuracao;
        private static RequisicoesApi<IcmsStIntegracao> _requisicaoApi;
        private static ExceptionServico _exceptionServico;
        private static BuscaMaterialServico _materialServico;
        private static BancoContextoBase _contexto;

        public static void IntegrarIcmsSt(BancoContexto contexto, Configuracao configuracao)
        {
            _configuracao = configuracao;
            _requisicaoApi = new RequisicoesApi<IcmsStIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao);
            _exceptionServico = new ExceptionServico(contexto);
            _materialServico = new BuscaMaterialServico(contexto);
            _contexto = contexto;

            // Each returned row describes one state/NCM/classification combination to be sent.
            var tributacoes = _materialServico.BuscarTodosMaterialIcmsStIntegracaoApi(_configuracao.CodigoFilial);


            // An empty list does not simply end the run: it triggers the cleanup path, which may
            // delete everything previously integrated for this filial.
            if (tributacoes.Count == 0)
            {
                ValidarExclusaoTributacoes();
                return;
            }

            tributacoes.ForEach(x =>
            {
                Integracao(x);
            });
        }


        private static void Integracao(DadosIcmsStMercosMobile dadosIcmsStMercosMobile)
        {
            try
            {
                var reintegrar = false;

                // Rows without a classification are rejected by throwing, so the catch below logs
                // them against their NCM and the loop moves on.
                if (dadosIcmsStMercosMobile.DescricaoClassificacao == null)
                {
                    throw new Exception($"NCM: {dadosIcmsStMercosMobile.CodigoNcm} - Classificação Não Informada");
                }

                // The local lookup key uses at most 20 classification characters. A 26-character
                // description matches on its first 20 characters. This mirrors the truncation in
                // PopularMaterialIcmsStIntegracaoApi, so the stored key and the lookup key agree.
                var consultaApi = _materialServico.BuscarMaterialIcmsStIntegracaoApi(dadosIcmsStMercosMobile.DescricaoEstado, dadosIcmsStMercosMobile.CodigoNcm, 
                    _configuracao.CodigoFilial, dadosIcmsStMercosMobile.DescricaoClassificacao.Length >= 20 ? dadosIcmsStMercosMobile.DescricaoClassificacao.Substring(0, 20) : dadosIcmsStMercosMobile.DescricaoClassificacao);

                if (consultaApi != null)
                {
                    // A newer update date on the material, its grade or the grade item than the
                    // stored integration date means the remote setting is stale.
                    if (dadosIcmsStMercosMobile.DataAtualizacaoMaterial > consultaApi.DataIntegracao ||
                        dadosIcmsStMercosMobile.DataAtualizacaoGrade > consultaApi.DataIntegracao ||
                        dadosIcmsStMercosMobile.DataAtualizacaoGradeItem > consultaApi.DataIntegracao)
                    {
                        // The remote setting is removed before the local record. Setting
                        // reintegrar then sends the row through the insert branch below in the
                        // same call.
                        _requisicaoApi.Deletar(Convert.ToInt64(consultaApi.CodigoIcmsStIntegracaoMercos), EnumIntegracoesUrls.ConfiguracoesIcmsSt);
                        _materialServico.DeletarMaterialIcmsStIntegracaoApi(consultaApi);
                        reintegrar = true;
                    }
                }
                
                // Covers both a first-time integration and the re-send after a delete. The id
                // returned by the API is stored in the local record.
                if (consultaApi == null || reintegrar)
                {
                    var codigoIntegracaoMercos = _requisicaoApi.Inserir(PopularIcmsStIntegracao(dadosIcmsStMercosMobile), EnumIntegracoesUrls.ConfiguracoesIcmsSt);
                    _materialServico.InserirMaterialIcmsStIntegracaoApi(PopularMaterialIcmsStIntegracaoApi(dadosIcmsStMercosMobile, codigoIntegracaoMercos));
                }
            }
            catch (Exception e)
            {
                // Errors are logged per row under the NCM converted to a number, with the Produto
                // service type.
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(dadosIcmsStMercosMobile.CodigoNcm), TipoServicoIntegracao.Produto);
            }
        }

        private static void ValidarExclusaoTributacoes()
        {
            var consultaConfiguracoes = _contexto.BuscarTodosRegistros<ConfiguracaoPedido>(x => x.CodigoEmpresa == _configuracao.CodigoEmpresa &&
                x.CodigoFilial == _configuracao.CodigoFilial).FirstOrDefault();

            // Cleanup happens only when a pedido configuration exists for the company/filial and
            // its IntegrarGradeTributaria flag is off. If no configuration exists, nothing is
            // removed.
            if (consultaConfiguracoes != null && !consultaConfiguracoes.IntegrarGradeTributaria)
            {
                var configuracaoAutomatica = _contexto.BuscarTodosRegistros<MaterialIcmsStIntegracaoApi>(x => x.CoigoEmpresa == _configuracao.CodigoEmpresa &&
                                                x.CodigoFilial == _configuracao.CodigoFilial).ToList();

                configuracaoAutomatica.ForEach(itemGrade =>
                {
                    // Each record has its own try, so one failed deletion does not stop the
                    // others.
                    try
                    {
                        _requisicaoApi.Deletar(Convert.ToInt64(itemGrade.CodigoIcmsStIntegracaoMercos), EnumIntegracoesUrls.ConfiguracoesIcmsSt);
                        _materialServico.DeletarMaterialIcmsStIntegracaoApi(itemGrade);
                    }
                    catch (Exception e)
                    {
                        _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(itemGrade.CodigoNcm), TipoServicoIntegracao.Produto);
                    }
                });
            }
        }

        /// <summary>
        /// Returns the ICMS rate as the credit only when the stock nature exists and both of its
        /// deduction and substitution flags are set; otherwise it returns 0. A null nature code is
        /// looked up as 0.
        /// </summary>
        private static decimal ValidarNaturezaEstoque(DadosIcmsStMercosMobile dados)
        {
            var natureza = _materialServico.BuscarNatureza(Convert.ToInt32(dados.CodigoNaturezaEstoque ?? 0));

            if (natureza == null || !natureza.DeduzirIcmsNormalValorIcmsSt || !natureza.CalcularSubstituicaoTributaria)
            {
                return decimal.Zero;
            }
            else
            {
                return dados.AliquotaIcms;
            }
        }

        /// <summary>
        /// DataIntegracao is set to now. The next run compares this value with the material's
        /// update dates to decide on reintegration.
        /// </summary>
        private static MaterialIcmsStIntegracaoApi PopularMaterialIcmsStIntegracaoApi(DadosIcmsStMercosMobile dados, string codigoIntegracaoMercos)
        {
            return new MaterialIcmsStIntegracaoApi()
            {
                CoigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoMaterial = dados.CodigoMaterial,
                DescricaoEstado = dados.DescricaoEstado,
                CodigoNcm = dados.CodigoNcm,
                DescricaoClassificacao = dados.DescricaoClassificacao != null ? dados.DescricaoClassificacao.Length >= 20 ? 
                                         dados.DescricaoClassificacao.Substring(0, 20) : dados.DescricaoClassificacao : null,
                CodigoIcmsStIntegracaoMercos = Convert.ToInt64(codigoIntegracaoMercos),
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Builds the API payload. It uses the same 20-character truncation for the exception name,
        /// and the credit value comes from ValidarNaturezaEstoque.
        /// </summary>
        private static IcmsStIntegracao PopularIcmsStIntegracao(DadosIcmsStMercosMobile dados)
        {
            return new IcmsStIntegracao()
            {
                CodigoNcm = dados.CodigoNcm,
                IcmsCredito = ValidarNaturezaEstoque(dados),
                EstadoDestino = dados.DescricaoEstado,
                NomeExcecaoFiscal = dados.DescricaoClassificacao != null ? dados.DescricaoClassificacao.Length >= 20 ? dados.DescricaoClassificacao.Substring(0, 20) 
                                    : dados.DescricaoClassificacao : null,
                ValorMva = dados.ValorMva,
                ValorPmc = dados.ValorPmc,
                IcmsDestino = dados.AliquotaIcmsSt,
                TipoSt = dados.DescricaoTipoSt
            };
        }
    }
}
