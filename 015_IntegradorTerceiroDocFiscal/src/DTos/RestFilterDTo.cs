/*
 * Pairs a route string with a dictionary of named filter values of any type.
 */
using IntegradorTerceiroDocFiscal.Enums;
using System.Collections.Generic;

namespace IntegradorTerceiroDocFiscal.DTos
{
	public class RestFilterDTo
    {
		public string Rota { get; set; }

		public Dictionary<string,object> Filtros { get; set; }
	}
}
