using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
	/// <summary>
	/// Cst is a string, so codes keep their leading zeros ("01" stays "01"). Valor is not derived
	/// from BaseCalculo and Aliquota here.
	/// </summary>
	public class PisDTo
	{
		/// <summary>
		/// Baseado de cálculo
		/// </summary>
		[JsonProperty("baseCalculo")]
		public decimal BaseCalculo { get; set; }

		/// <summary>
		/// Alíquota do imposto
		/// </summary>
		[JsonProperty("aliquota")]
		public decimal Aliquota { get; set; }

		/// <summary>
		/// Valor do imposto
		/// </summary>
		[JsonProperty("valor")]
		public decimal Valor { get; set; }

		/// <summary>
		/// Código de situação tributária. Tabela: CÓDIGO DE SITUAÇÃO TRIBUTÁRIA
		/// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
		/// </summary>
		[JsonProperty("cst")]
		public string Cst { get; set; }
	}
}
