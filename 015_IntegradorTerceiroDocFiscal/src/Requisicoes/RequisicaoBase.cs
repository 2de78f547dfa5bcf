/*
 * Gives each request class its own RestService, built once in the constructor from the environment
 * and key.
 */
using IntegradorTerceiroDocFiscal.ApiServices;
using IntegradorTerceiroDocFiscal.Enums;

namespace IntegradorTerceiroDocFiscal.Requisicoes
{
	public class RequisicaoBase
	{
		public readonly RestService _restService;

		public RequisicaoBase(AmbienteEnum ambiente, string apiKey = "API_KEY_PLACEHOLDER")
		{
			_restService = new RestService(ambiente, apiKey);
		}
	}
}
