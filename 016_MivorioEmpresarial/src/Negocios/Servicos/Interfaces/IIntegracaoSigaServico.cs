/*
 * Declares the Siga integration that the notes call. Four methods post DTOs the caller builds.
 * Four act on a note by its launch code and origin, to integrate or to cancel. The last one tells
 * whether the branch is set up for Siga.
 */
using System.Collections.Generic;
using System.Threading.Tasks;
using Mivorio.Empresarial.Negocios.Dtos;
using Mivorio.Empresarial.Utilitarios.Enums;
using Mivorio.Empresarial.Utilitarios.Enums.Integracoes;

namespace Mivorio.Empresarial.Negocios.Servicos.Interfaces
{
    /// <summary>The agronomic-prescription / pesticide-movement integration (Siga) the notes send to.</summary>
    public interface IIntegracaoSigaServico
    {
        /// <summary>
        /// Each call returns the API's per-item answers, with failures as errors instead of
        /// exceptions.
        /// </summary>
        Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CadastrarReceituariosAgronomicoApiAsync(CadastrarReceituariosAgronomicoSigaEnvioDto envio);
        Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CancelarReceituariosAgronomicosApiAsync(CancelarReceituarioAgronomicoSigaEnvioDto envio);
        Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> RegistrarMovimentacoesAgrotoxicoApiAsync(RegistrarMovimentacoesAgrotoxicoSigaEnvioDto envio);
        Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CancelarMovimentacaoAgrotoxicoApiAsync(CancelarMovimentacaoAgrotoxicoSigaEnvioDto envio);
        /// <summary>
        /// The launch code identifies the note. The origin tells which kind of note it is.
        /// </summary>
        Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> IntegrarReceituarioAsync(int codigoLancamento, EOrigemNotaFiscalIntegracaoReceituario origem);
        Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CancelarReceituarioAsync(int codigoLancamento, EOrigemNotaFiscalIntegracaoReceituario origem);
        /// <summary>
        /// Takes a list of origins, not a single origin as the prescription calls do.
        /// </summary>
        Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> IntegrarMovimentacoesAsync(int codigoLancamento, List<EOrigemMovimentacaoAgrotoxicoIntegracao> origens);
        Task<ServicoResposta<List<IntegracaoSigaRetornoDto>>> CancelarMovimentacoesAsync(int codigoLancamento, List<EOrigemMovimentacaoAgrotoxicoIntegracao> origens);
        /// <summary>
        /// Synchronous, unlike the API calls, because it only reads the database.
        /// </summary>
        ServicoResposta<bool> IsIntegracaoConfigurada(int codigoFilial);
    }
}
