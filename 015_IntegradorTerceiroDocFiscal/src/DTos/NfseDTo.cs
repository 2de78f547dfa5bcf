using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
	/// <summary>
	/// NfseRequisicoes.Emitir posts an array of these. The JsonProperty names fix the wire format,
	/// so renaming C# members does not change what is sent. CodigoNaturezaTributacao is nullable,
	/// so "not informed" stays distinct from 0. CamposPrefeitura is typed object, so whatever shape
	/// the caller assigns is serialized as it is.
	/// </summary>
	public class NfseDTo
	{
		/// <summary>
		/// Identificador da NFS-e no ERP. O ID da integração não pode ser repetido dentro do escopo do acesso.
		/// </summary>
		[JsonProperty("idIntegracao")]
		public string IdIntegracao { get; set; }

		/// <summary>
		/// prestador
		/// </summary>
		[JsonProperty("prestador")]
		public PrestadorNfseDTo Prestador { get; set; }

		/// <summary>
		/// Código de tipo de tributação ou de natureza de operação no padrão da
		/// prefeitura de Foz do Iguaçu
		/// </summary>
		[JsonProperty(propertyName: "naturezaTributacao")]
		public int? CodigoNaturezaTributacao { get; set; }
		/// <summary>
		/// Tomador de serviço
		/// </summary>
		[JsonProperty("tomador")]
		public TomadorDTo Tomador { get; set; }

		/// <summary>
		/// Dados referentes a prestação dos serviços
		/// </summary>
		[JsonProperty("servico")]
		public ServicoDTo[] Servico { get; set; }

		/// <summary>
		/// Dados referentes a cobrança da NFS-e
		/// </summary>
		[JsonProperty("parcelas")]
		public ParcelaDTo[] Parcelas { get; set; }

		/// <summary>
		/// Observações referentes à emissão da NFS-e
		/// </summary>
		[JsonProperty("descricao")]
		public string Descricao { get; set; }

		/// <summary>
		/// Informações referentes ao RPS gerado no processo de emissão da NFS-E. Esse dado será retornado apenas em provedores que necessitam do RPS como a cidade de São Paulo.
		/// </summary>
		[JsonProperty("rps")]
		public RpsDTo Rps { get; set; }

		/// <summary>
		/// Cidade onde os serviços foram prestados
		/// </summary>
		[JsonProperty("cidadePrestacao")]
		public CidadePrestacaoDTo CidadePrestacao { get; set; }


		/// <summary>
		/// Informações que serão impressas no corpo da NFS-e
		/// </summary>
		[JsonProperty("informacoesComplementares")]
		public string InformacoesComplementares { get; set; }

		/// <summary>
		/// Campos específicos exigidos pela prefeitura
		/// </summary>
		[JsonProperty("camposPrefeitura")]
		public object CamposPrefeitura { get; set; }

		/// <summary>
		/// Opções para customizar o PDF de impressão
		/// </summary>
		[JsonProperty("impressao")]
		public NfseImpressaoDTo Impressao { get; set; }
	}
}
