/*
 * Each public method maps to one resource path of the API and sends its DTO through EnviarAsync.
 * The nota-fiscal variants first build their body from the note's code and its origin or origins.
 * EnviarAsync posts the body, then reads the reply as a JSON array or a single object into a list
 * of per-item answers. Any exception becomes an error on the answer. IsIntegracaoConfigurada
 * stands apart: it asks the database instead of the API.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Common.Http;
using Mivorio.Empresarial.Negocios.Dtos;
using Mivorio.Empresarial.Negocios.Servicos.Interfaces;
using Mivorio.Empresarial.Utilitarios.Enums;
using Mivorio.Empresarial.Utilitarios.Enums.Integracoes;
using Newtonsoft.Json.Linq;

namespace Mivorio.Empresarial.Negocios.Servicos
{
    /// <summary>
    /// Client of the Siga integration API (address in the appSettings "UrlApiIntegracaoSiga"): posts the notes' prescriptions and
    /// pesticide movements as JSON and returns the API's per-item answers; a failed call comes back as the answer's error.
    /// </summary>
    public class IntegracaoSigaServico : IIntegracaoSigaServico
    {
        /// <summary>
        /// The configuration key that ClienteApiJson resolves to the base address. Each recurso is
        /// a path under it.
        /// </summary>
        private const string ChaveUrl = "UrlApiIntegracaoSiga";

        public Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CadastrarReceituariosAgronomicoApiAsync(CadastrarReceituariosAgronomicoSigaEnvioDto envio)
            => EnviarAsync("receituarios/cadastrar", envio);

        public Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CancelarReceituariosAgronomicosApiAsync(CancelarReceituarioAgronomicoSigaEnvioDto envio)
            => EnviarAsync("receituarios/cancelar", envio);

        public Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> RegistrarMovimentacoesAgrotoxicoApiAsync(RegistrarMovimentacoesAgrotoxicoSigaEnvioDto envio)
            => EnviarAsync("movimentacoes/registrar", envio);

        public Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CancelarMovimentacaoAgrotoxicoApiAsync(CancelarMovimentacaoAgrotoxicoSigaEnvioDto envio)
            => EnviarAsync("movimentacoes/cancelar", envio);

        /// <summary>
        /// Sends the note's code and origin, not the prescriptions themselves.
        /// </summary>
        public Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> IntegrarReceituarioAsync(int codigoLancamento, EOrigemNotaFiscalIntegracaoReceituario origem)
            => EnviarAsync("receituarios/nota-fiscal/integrar", new ReceituarioAgronomicoSigaEnvioNotaFiscalDto(codigoLancamento, origem));

        public Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CancelarReceituarioAsync(int codigoLancamento, EOrigemNotaFiscalIntegracaoReceituario origem)
            => EnviarAsync("receituarios/nota-fiscal/cancelar", new ReceituarioAgronomicoSigaEnvioNotaFiscalDto(codigoLancamento, origem));

        /// <summary>
        /// Sends the note's code together with every movement origin in the list.
        /// </summary>
        public Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> IntegrarMovimentacoesAsync(int codigoLancamento, List<EOrigemMovimentacaoAgrotoxicoIntegracao> origens)
            => EnviarAsync("movimentacoes/nota-fiscal/integrar", new MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto(codigoLancamento, origens));

        public Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CancelarMovimentacoesAsync(int codigoLancamento, List<EOrigemMovimentacaoAgrotoxicoIntegracao> origens)
            => EnviarAsync("movimentacoes/nota-fiscal/cancelar", new MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto(codigoLancamento, origens));

        /// <summary>The branch uses Siga when its Siga user (TBL_EMPRESAS_FILIAIS.DS_USUARIO_SIGA, frm_Filial) is filled.</summary>
        public ServicoResposta<bool> IsIntegracaoConfigurada(int codigoFilial)
        {
            // The answer's data stays false when the query throws.
            var resposta = new ServicoResposta<bool>();
            try
            {
                // A missing branch row gives null from FirstOrDefault and so false, the same as an
                // empty or blank user.
                using (var contexto = new BancoContexto())
                    resposta.Dados = !string.IsNullOrWhiteSpace(contexto.Consultar<string>(
                        "SELECT DS_USUARIO_SIGA FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = @filial",
                        new DataParameter("filial", codigoFilial)).FirstOrDefault());
            }
            catch (Exception ex)
            {
                resposta.Erros.Add(new ServicoErro { MensagemErro = ex.Message });
            }
            return resposta;
        }

        /// <summary>
        /// Shared by all eight API calls, so they return the same answer shape and catch errors the
        /// same way.
        /// </summary>
        private static Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> EnviarAsync(string recurso, object corpo)
        {
            // ClienteApiJson.Post is called synchronously, so the call is run on the thread pool
            // to give callers a Task.
            return Task.Run(() =>
            {
                // Dados starts as an empty list, so a reply that is neither an array nor an
                // object, or a failed call, still leaves a non-null list.
                var resposta = new ServicoResposta<List<IntegracaoSigaRetornoDto>> { Dados = new List<IntegracaoSigaRetornoDto>() };
                try
                {
                    var retorno = ClienteApiJson.Post(ChaveUrl, recurso, corpo);
                    if (retorno is JArray itens)
                        resposta.Dados = itens.ToObject<List<IntegracaoSigaRetornoDto>>();
                    else if (retorno is JObject item)
                        resposta.Dados.Add(item.ToObject<IntegracaoSigaRetornoDto>());
                }
                catch (Exception ex)
                {
                    // These errors carry no property name, so no control is marked.
                    resposta.Erros.Add(new ServicoErro { MensagemErro = ex.Message });
                }
                return resposta;
            });
        }
    }
}
