/*
 * Exposes one factory method per API area: certificates, companies, NFS-e, service takers and
 * services. Each call builds a new request object and passes the environment and key to its
 * constructor. Through RequisicaoBase, that constructor creates its own RestService. No state is
 * kept between calls, so every returned object works on its own.
 */
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using IntegradorTerceiroDocFiscal.Enums;
using IntegradorTerceiroDocFiscal.Interfaces;
using IntegradorTerceiroDocFiscal.Requisicoes;
using IntegradorTerceiroDocFiscal.Requisicoes.Empresa;
using IntegradorTerceiroDocFiscal.Requisicoes.Tomador;
using System.Runtime.InteropServices;

namespace IntegradorTerceiroDocFiscal
{
	/// <summary>
	/// With ClassInterfaceType.None no class interface is generated, so COM callers reach these
	/// factories only through IIntegradorDocFiscal.
	/// </summary>
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.None)]
	public class IntegradorDocFiscal : IIntegradorDocFiscal
	{
		/// <summary>
		/// Without arguments every factory targets the homologation environment.
		/// </summary>
		public IMetodosCertificado CriarTecnoSpeedCertificadoRequisicao(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "API_KEY_PLACEHOLDER")
		{
			return new CertificadoRequisicoes(ambiente, apiKey);
		}
		public IMetodosEmpresa CriarTecnoSpeedEmpresaRequisicao(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "API_KEY_PLACEHOLDER")
		{
			return new EmpresaRequisicoes(ambiente, apiKey);
		}

		public IMetodosNfse CriarTecnoSpeedNfseRequisicoes(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "API_KEY_PLACEHOLDER")
		{
			return new Requisicoes.Nfse.NfseRequisicoes(ambiente, apiKey);
		}
		public IMetodosTomador CriarTecnoSpeedTomadorRequisicoes(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "API_KEY_PLACEHOLDER")
		{
			return new TomadorRequisicoes(ambiente, apiKey);
		}

		public IMetodosServico CriarTecnoSpeedServicoRequisicoes(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "API_KEY_PLACEHOLDER")
        {
			return new Requisicoes.Servico.ServicoRequisicoes(ambiente, apiKey);
        }
	}
}
