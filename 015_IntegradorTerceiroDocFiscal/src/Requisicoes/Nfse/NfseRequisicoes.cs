/*
 * Wraps the NFS-e endpoints. Each method builds a relative route from fixed segments and the
 * caller's identifiers, then hands it, with any body, to the RestService inherited from
 * RequisicaoBase. The RetornoDTo comes back as the service returns it. Identifiers are
 * concatenated as given, so each one must already be in the form the route expects. Related calls
 * share a prefix: nfse/cancelar for cancellation and nfse/cce for corrections.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using IntegradorTerceiroDocFiscal.Enums;
using System;

namespace IntegradorTerceiroDocFiscal.Requisicoes.Nfse
{
	public class NfseRequisicoes : RequisicaoBase, IMetodosNfse
	{
		public NfseRequisicoes(AmbienteEnum ambiente, string apiKey = "API_KEY_PLACEHOLDER") : base(ambiente, apiKey)
		{
		}
		/// <summary>
		/// Sends the whole array as one POST body, so several notes go out in a single request.
		/// </summary>
		public RetornoDTo Emitir(NfseDTo[] nfse)
        {
			return _restService.Post("nfse", nfse);
        }

		public RetornoDTo Consultar(string idNota)
        {
			return _restService.Get("nfse/" + idNota);
        }

		/// <summary>
		/// The integer is formatted straight into the path, so 123 gives "nfse/cidades/123".
		/// </summary>
		public RetornoDTo ConsultarCidade(int codigoRais)
		{
			return _restService.Get(String.Format("nfse/cidades/{0}", codigoRais));
		}
		/// <summary>
		/// Unlike the other GETs, this one passes extra arguments to Get: a null, an explicit JSON
		/// content type, another null and a true flag.
		/// </summary>
		public RetornoDTo BaixarPdf(string idNota)
		{
			return _restService.Get("nfse/pdf/" + idNota, null, "application/json", null, true);
		}
		public RetornoDTo BaixarXml(string idNota)
		{
			return _restService.Get("nfse/xml/" + idNota);
		}
		/// <summary>
		/// When no cancellation data is passed, the POST goes out with a null body.
		/// </summary>
		public RetornoDTo SolicitarCancelamentoNota(string idNota, CancelamentoDTo dadosCancelamento = null)
		{
			return _restService.Post("nfse/cancelar/" + idNota, dadosCancelamento);
		}

		/// <summary>
		/// Método responsável por consultar a solicitação de cancelamento da nota.
		/// A lógica de consulta de nota será igual a consulta de cancelamento, vendo apenas a resposta é que mudará.
		/// </summary>
		/// <param name="protocoloCancelamento">ID do protocolo gerado na solicitação de cancelamento.</param>
		public RetornoDTo ConsultarSolicitacaoCancelamentoNota(string protocoloCancelamento)
		{
			return _restService.Get("nfse/cancelar/status/" + protocoloCancelamento);
		}

		public RetornoDTo ConsultarResumoNotaIdProtocolo(string idProtocoloNota)
        {
			return _restService.Get("nfse/consultar/" + idProtocoloNota);
        }

		/// <summary>
		/// The route puts idIntegracao before cnpj, the reverse of the parameter order.
		/// </summary>
		public RetornoDTo ConsultarResumoNotaCnpj(string cnpj, string idIntegracao)
        {
			return _restService.Get("nfse/consultar/" + idIntegracao + "/" + cnpj);
        }

		public RetornoDTo EnviarEmail(EmailEnvioDTo email, string idNota)
        {
			return _restService.Post("nfse/email/" + idNota, email);
        }

		public RetornoDTo ResolverNota(IdentificacaoNotaDTo identificacaoNota, string idNota)
        {
			return _restService.Post("nfse/resolve/" + idNota, identificacaoNota);
        }

		/// <summary>
		/// Only the Cnpj property reaches the request, as the cpfCnpj query parameter.
		/// </summary>
		public RetornoDTo ConsultarNotaPeriodo(NotaPeriodoDTo notaPeriodo)
        {
			return _restService.Get("nfse/consultar/periodo?cpfCnpj=" + notaPeriodo.Cnpj);
        }

		public RetornoDTo SolicitarCorrecaoNota(CorrecaoDTo correcao, string idNota)
		{
			return _restService.Post("nfse/cce/" + idNota, correcao);
		}

		/// <summary>
		/// The correction status, PDF and XML lookups mirror the cancellation ones under the
		/// nfse/cce prefix.
		/// </summary>
		public RetornoDTo ConsultarSolicitacaoCorrecaoNota(string idNota)
		{
			return _restService.Get("nfse/cce/status/" + idNota);
		}

		public RetornoDTo BaixarPdfCorrecao(string idNota)
		{
			return _restService.Get("nfse/cce/pdf/" + idNota);
		}

		public RetornoDTo BaixarXmlCorrecao(string idNota)
		{
			return _restService.Get("nfse/cce/xml/" + idNota);
		}
	}
}
