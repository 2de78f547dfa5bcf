using System;
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
	/// #1227 Síglas da UF e Nome do Município correspondente para calculo.
	/// </summary>
    public class FluxoCarga
    {
        /// <summary>
        /// Sigla da UF de origem do cálculo do Frete.
        /// </summary>
        public string SiglaOrigem { get; set; }

        /// <summary>
        /// Sigla da UF de Passagem para o cálculo do Frete.
        /// </summary>
        public List<String> SiglaPassagem { get; set; }

        /// <summary>
        /// Sigla da UF de Destino do cálculo do Frete.
        /// </summary>
        public string SiglaDestino { get; set; }

        /// <summary>
        /// Informar a rota de Cálculo do Frete.
        /// </summary>
        public string CodigoRotaEntrega { get; set; }
    }
}
