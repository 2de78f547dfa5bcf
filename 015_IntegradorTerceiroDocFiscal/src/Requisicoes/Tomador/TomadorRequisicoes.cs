/*
 * Manages service-taker records under nfse/tomador, keyed by CNPJ. A POST creates one from a
 * TomadorDTo, a GET reads it, and a PATCH sends a TomadorDTo to the given CNPJ's route.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using IntegradorTerceiroDocFiscal.Enums;

namespace IntegradorTerceiroDocFiscal.Requisicoes.Tomador
{
	public class TomadorRequisicoes : RequisicaoBase, IMetodosTomador
	{
		public TomadorRequisicoes(AmbienteEnum ambiente, string apiKey = "API_KEY_PLACEHOLDER") : base(ambiente, apiKey)
		{
		}
		public RetornoDTo CadastrarTomador(TomadorDTo tomador)
		{
			return _restService.Post("nfse/tomador", tomador);
		}
		public RetornoDTo ConsultarTomador(string cnpj)
		{
			return _restService.Get("nfse/tomador/" + cnpj);
		}

		/// <summary>
		/// The route comes only from the cnpj argument, not from anything in the body.
		/// </summary>
		public RetornoDTo AlterarTomador(string cnpj, TomadorDTo tomador)
		{
			return _restService.Patch("nfse/tomador/" + cnpj, tomador);
		}
	}
}
