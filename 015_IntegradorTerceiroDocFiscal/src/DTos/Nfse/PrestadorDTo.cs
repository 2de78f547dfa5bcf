using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
	/// <summary>
	/// Either CpfCnpj or CodigoEstrangeiro identifies the provider, but nothing in this class
	/// enforces that one of them is set. By default the bool fields are always serialized, so false
	/// is sent even when the caller never set them. RegimeTributario, RegimeTributarioEspecial and
	/// CodigoDistrito are long, so an unset optional CodigoDistrito still goes out as 0.
	/// NfseDTo.Prestador is typed PrestadorNfseDTo, not this class.
	/// </summary>
	public class PrestadorDTo
	{
		/// <summary>
		/// CPF ou CNPJ do prestador a ser encontrado (se o campo cpfCnpj não for enviado, o campo CodigoEstrangeiro deverá ser preenchido)
		/// </summary>
		[JsonProperty("cpfCnpj")]
		public string CpfCnpj { get; set; }

		/// <summary>
		/// Identificador 
		/// </summary>
		[JsonProperty("codigoEstrangeiro")]
		public string CodigoEstrangeiro { get; set; }

		/// <summary>
		/// Endereço comercial do prestador
		/// </summary>
		[JsonProperty("endereco")]
		public EnderecoDTo Endereco { get; set; }

		/// <summary>
		/// Email comercial do prestador
		/// </summary>
		[JsonProperty("email")]
		public string Email { get; set; }

		/// <summary>
		/// Indica se o prestador é um incentivador cultural ou não
		/// </summary>
		[JsonProperty("incentivadorCultural")]
		public bool IncentivadorCultural { get; set; }

		/// <summary>
		/// Indica se o prestador possui incentivo fiscal
		/// </summary>
		[JsonProperty("incentivoFiscal")]
		public bool IncentivoFiscal { get; set; }

		/// <summary>
		/// Inscrição estadual do prestador
		/// </summary>
		[JsonProperty("inscricaoEstadual")]
		public string InscricaoEstadual { get; set; }

		/// <summary>
		/// Inscrição municipal do prestador
		/// </summary>
		[JsonProperty("inscricaoMunicipal")]
		public string InscricaoMunicipal { get; set; }

		/// <summary>
		/// Nome fantasia da empresa prestadora
		/// </summary>
		[JsonProperty("nomeFantasia")]
		public string NomeFantasia { get; set; }

		/// <summary>
		/// Razão Social da empresa prestadora
		/// </summary>
		[JsonProperty("razaoSocial")]
		public string RazaoSocial { get; set; }

		/// <summary>
		/// Tabela: REGIME TRIBUTÁRIO
		/// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
		/// </summary>
		[JsonProperty("regimeTributario")]
		public long RegimeTributario { get; set; }

		/// <summary>
		/// Tabela: REGIME TRIBUTÁRIO
		/// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
		/// </summary>
		[JsonProperty("regimeTributarioEspecial")]
		public long RegimeTributarioEspecial { get; set; }

		/// <summary>
		/// Indica se o prestador é optante pelo Simples Nacional
		/// </summary>
		[JsonProperty("simplesNacional")]
		public bool SimplesNacional { get; set; }

		/// <summary>
		/// Telefone comercial do prestador
		/// </summary>
		[JsonProperty("telefone")]
		public TelefoneDTo Telefone { get; set; }

		/// <summary>
		/// Código do distrito. (Campo Opcional)
		/// </summary>
		[JsonProperty("codigoDistrito")]
		public long CodigoDistrito { get; set; }
	}
}
