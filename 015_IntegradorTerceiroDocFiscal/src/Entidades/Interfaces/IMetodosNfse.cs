/*
 * Declares the service-invoice operations: batch issue, lookup, PDF and XML download, cancellation
 * and correction requests with their follow-up queries, e-mail sending and search by period. Most
 * calls identify a note by its id string. Cancellation and correction each have one method to
 * request and another to query, and every call returns a RetornoDTo.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Servico;

namespace IntegradorTerceiroDocFiscal.Entidades.Interfaces
{
    public interface IMetodosNfse
    {
        /// <summary>
        /// The parameter is an array, so one call can submit several notes.
        /// </summary>
        RetornoDTo Emitir(IntegradorTerceiroDocFiscal.DTos.NfseDTo[] nfse);
        RetornoDTo Consultar(string idNota);
        RetornoDTo ConsultarCidade(int codigoRais);
        RetornoDTo BaixarPdf(string idNota);
        RetornoDTo BaixarXml(string idNota);
        /// <summary>
        /// dadosCancelamento defaults to null, so a caller can request a cancellation with the note
        /// id alone.
        /// </summary>
        RetornoDTo SolicitarCancelamentoNota(string idNota, CancelamentoDTo dadosCancelamento = null);
        RetornoDTo ConsultarSolicitacaoCancelamentoNota(string protocoloCancelamento);
        RetornoDTo ConsultarResumoNotaIdProtocolo(string idProtocoloNota);
        RetornoDTo ConsultarResumoNotaCnpj(string cnpj, string idIntegracao);
        RetornoDTo EnviarEmail(EmailEnvioDTo email, string idNota);
        RetornoDTo ResolverNota(IdentificacaoNotaDTo identificacaoNota, string idNota);
        RetornoDTo ConsultarNotaPeriodo(NotaPeriodoDTo notaPeriodo);
        RetornoDTo SolicitarCorrecaoNota(CorrecaoDTo correcao, string idNota);
        RetornoDTo ConsultarSolicitacaoCorrecaoNota(string idNota);
        RetornoDTo BaixarPdfCorrecao(string idNota);
        RetornoDTo BaixarXmlCorrecao(string idNota);
    }

}
