using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
	/// <summary>
	/// Decimal keeps exact cents. Valor is sent as given; nothing here derives it from BaseCalculo
	/// and Aliquota.
	/// </summary>
	public class CofinsDTo
	{
		/// <summary>
		/// Base de cálculo do imposto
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
		/// Código de situação tributária. Tabela: LISTA CÓDIGO DE SITUAÇÃO TRIBUTÁRIA
		/// </summary>
		[JsonProperty("cst")]
		public string Cst { get; set; }

	}
}
