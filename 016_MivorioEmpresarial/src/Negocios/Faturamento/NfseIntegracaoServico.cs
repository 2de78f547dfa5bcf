/*
 * Emission posts the invoice's header and item rows to the API and then runs the batch query,
 * waiting for it. The query writes back the number from the answer, and cancellation is a single
 * post. Every request body carries the same company, branch and certificate serial taken from the
 * constructor, and ClienteApiJson receives the same appSettings key each time.
 */
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Common.Http;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The service invoice (TBL_NOTAS_FATURAMENTO) through the program's NFS-e API (own or national), at the "UrlApiNfse" entry of
    /// the program's appSettings: emit and query, query the batch (NR_NUMERO_LOTE), cancel. The branch's certificate's serial goes with
    /// each request; the query writes the answer's NFS-e number back.
    /// </summary>
    public class NfseIntegracaoServico
    {
        /// <summary>
        /// Each Post call gets this key plus an operation name, "emitir", "consultar" or
        /// "cancelar".
        /// </summary>
        private const string ChaveUrl = "UrlApiNfse";
        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        /// <summary>
        /// This may be null. The ?. on each request then sends a null serial instead of throwing.
        /// </summary>
        private readonly X509Certificate2 _certificado;

        public NfseIntegracaoServico(IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial, X509Certificate2 certificado)
        {
            _repositorio = repositorio;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _certificado = certificado;
        }

        public void EmitirComConsulta(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
            {
                // The rows are sent as they were read. When no invoice has the code, nota is null
                // and is still posted.
                var nota = contexto.Query<dynamic>("SELECT * FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @codigo", new DataParameter("codigo", codigoLancamento)).FirstOrDefault();
                var itens = contexto.Query<dynamic>("SELECT * FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = @codigo ORDER BY CD_ITEM", new DataParameter("codigo", codigoLancamento)).ToList();
                ClienteApiJson.Post(ChaveUrl, "emitir", new { empresa = _codigoEmpresa, filial = _codigoFilial, certificado = _certificado?.SerialNumber, nota, itens });
            }
            // Wait blocks until the query task finishes, so the emission returns only after the
            // number has been stored or skipped. An exception inside the task surfaces here as an
            // AggregateException.
            ConsultarLote(codigoLancamento).Wait();
        }

        public Task ConsultarLote(int codigoLancamento)
        {
            return Task.Run(() =>
            {
                // The query sends only the invoice code, not its rows. A null answer leads to a
                // null number through ?. and the method returns.
                var retorno = ClienteApiJson.Post(ChaveUrl, "consultar", new { empresa = _codigoEmpresa, filial = _codigoFilial, certificado = _certificado?.SerialNumber, codigoLancamento });
                var numero = (string)retorno?["numero"];
                // A missing or blank number leaves NR_DOCUMENTO_NFSE as it was.
                if (string.IsNullOrWhiteSpace(numero))
                    return;
                // The task opens its own context because the emission's context has already been
                // disposed by the time this runs.
                using (var contexto = new BancoContexto())
                    contexto.Execute("UPDATE TBL_NOTAS_FATURAMENTO SET NR_DOCUMENTO_NFSE = @numero WHERE CD_LANCAMENTO = @codigo",
                        new DataParameter("numero", numero), new DataParameter("codigo", codigoLancamento));
            });
        }

        public void Cancelar(int codigoLancamento)
        {
            // Cancelling only posts the code. No database column is changed here.
            ClienteApiJson.Post(ChaveUrl, "cancelar", new { empresa = _codigoEmpresa, filial = _codigoFilial, certificado = _certificado?.SerialNumber, codigoLancamento });
        }
    }
}
