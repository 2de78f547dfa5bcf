/*
 * Sends service invoices from TBL_NOTAS_FATURAMENTO to the Nota Fácil API. Every call goes through
 * Enviar, which posts JSON with the NFS-e settings' transmission token and converts
 * ClienteApiJson's InvalidOperationException into ApiNotaFacilExcecao. Registering sends the note
 * and its items read by DadosNota, while the other actions post only the launch code to a per-note
 * resource. The query runs on the thread pool and stores the number the API returns.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Common.Http;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Configuracoes;

namespace Mivorio.Empresarial.Negocios.Integracoes.NotaFacil
{
    /// <summary>
    /// The service invoice (TBL_NOTAS_FATURAMENTO) through the Nota Fácil NFS-e API, at the "UrlApiNotaFacil" entry of the
    /// program's appSettings, with the branch's NFS-e settings' token: register, emit, query, cancel and delete the note.
    /// A refusal raises ApiNotaFacilExcecao with the API's message; the query writes the answer's status and number back.
    /// </summary>
    public class NotaFiscalEmissaoServico
    {
        private const string ChaveUrl = "UrlApiNotaFacil";
        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly ConfiguracaoNfse _configuracao;

        public NotaFiscalEmissaoServico(IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial, ConfiguracaoNfse configuracao)
        {
            _repositorio = repositorio;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _configuracao = configuracao;
        }

        /// <summary>
        /// Only registration sends the note's full data; the other actions rely on the note already
        /// being registered under this launch code.
        /// </summary>
        public void CadastrarNotaFiscal(int codigoLancamento) => Enviar("notas", DadosNota(codigoLancamento));

        public void EmitirNotaFiscal(int codigoLancamento) => Enviar($"notas/{codigoLancamento}/emitir", new { codigoLancamento });

        public void CancelarNotaFiscal(int codigoLancamento) => Enviar($"notas/{codigoLancamento}/cancelar", new { codigoLancamento });

        public void DeletarNotaFiscal(int codigoLancamento) => Enviar($"notas/{codigoLancamento}/excluir", new { codigoLancamento });

        public Task ConsultarNotaFiscal(int codigoLancamento)
        {
            // The query and the database write both run on a thread pool thread. Exceptions,
            // including ApiNotaFacilExcecao, surface through the returned Task.
            return Task.Run(() =>
            {
                var retorno = Enviar($"notas/{codigoLancamento}/consultar", new { codigoLancamento });
                var numero = (string)retorno?["numero"];
                // When the answer has no non-blank "numero", nothing is written, so a note still
                // in process keeps its stored value.
                if (string.IsNullOrWhiteSpace(numero))
                    return;
                using (var contexto = new BancoContexto())
                    contexto.Execute("UPDATE TBL_NOTAS_FATURAMENTO SET NR_DOCUMENTO_NFSE = @numero WHERE CD_LANCAMENTO = @codigo",
                        new DataParameter("numero", numero), new DataParameter("codigo", codigoLancamento));
            });
        }

        private object DadosNota(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
            {
                // Every column of the note goes to the API as dynamic data; nota is null when the
                // launch code does not exist, and it is sent as null.
                var nota = contexto.Query<dynamic>("SELECT * FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @codigo", new DataParameter("codigo", codigoLancamento)).FirstOrDefault();
                // Items are sent in CD_ITEM order.
                var itens = contexto.Query<dynamic>("SELECT * FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = @codigo ORDER BY CD_ITEM", new DataParameter("codigo", codigoLancamento)).ToList();
                // With no NFS-e settings, ambiente is sent as null.
                return new { empresa = _codigoEmpresa, filial = _codigoFilial, ambiente = _configuracao?.Ambiente, nota, itens };
            }
        }

        private Newtonsoft.Json.Linq.JToken Enviar(string recurso, object corpo)
        {
            try
            {
                // With no settings, the token is null.
                return ClienteApiJson.Post(ChaveUrl, recurso, corpo, _configuracao?.TokenTransmissao);
            }
            catch (InvalidOperationException ex)
            {
                // Only InvalidOperationException is converted; any other exception reaches the
                // caller unchanged.
                throw new ApiNotaFacilExcecao(ex.Message);
            }
        }
    }
}
