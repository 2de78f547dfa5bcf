/*
 * Sends service records to the nfse/servico routes through the inherited RestService: a POST to
 * create, a GET by identifier and a PATCH by identifier.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Servico;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using IntegradorTerceiroDocFiscal.Enums;

namespace IntegradorTerceiroDocFiscal.Requisicoes.Servico
{
	public class ServicoRequisicoes : RequisicaoBase, IMetodosServico
	{
		public ServicoRequisicoes(AmbienteEnum ambiente, string apiKey = "API_KEY_PLACEHOLDER") : base(ambiente, apiKey)
		{
		}

		public RetornoDTo Emitir(ServicoDTo servico)
		{
			return _restService.Post("nfse/servico", servico);
		}

		public RetornoDTo Consultar(string idServico)
		{
			return _restService.Get("nfse/servico/" + idServico);
		}

		public RetornoDTo Alterar(string idServico)
		{
			// The PATCH is given a null body, so only the identifier in the route shapes the
			// request.
			return _restService.Patch("nfse/servico/" + idServico, null);
		}
	}
}
