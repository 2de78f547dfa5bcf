namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
	/// <summary>
	/// No JsonProperty attributes, so by default these go out under their PascalCase names.
	/// </summary>
	public class AliquotaDTo
	{
		/// <summary>
		/// Alíquota municipal do imposto
		/// </summary>
		public decimal Municipal { get; set; }

		/// <summary>
		/// Alíquota estadual do imposto
		/// </summary>
		public decimal Estadual { get; set; }

		/// <summary>
		/// Alíquota federal do imposto
		/// </summary>
		public decimal Federal { get; set; }
	}
}
