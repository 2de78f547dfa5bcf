/*
 * Carries a single string note identifier and nothing else.
 */
using IntegradorTerceiroDocFiscal.Enums;

namespace IntegradorTerceiroDocFiscal.DTos
{
	public class FiltroNfseDTo
	{
		public string IdNota { get; set; }
	}
}
