using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace nMivorio.ServicosBancarios.Cobranca.Dominio
{
    /// <summary>Collection portfolio (modalidade de cobrança) of a slip, checked against its bank's codes.</summary>
    public class CarteiraCobranca
    {
        // Portfolio codes each bank takes in its CNAB-400 detail record (Banco do Nordeste: position 108).
        private static readonly Dictionary<string, string[]> CarteirasPorBanco = new Dictionary<string, string[]>
        {
            { "004", new[] { "1", "2", "4", "5" } }
        };

        public string NrBanco { get; private set; }
        public string Codigo { get; private set; }

        /// <summary>
        /// The portfolio when the bank takes the code; an empty code is modality 1 (simple collection), as the
        /// agreement's query reads it elsewhere. Throws ArgumentException for a bank or code not listed.
        /// </summary>
        public static CarteiraCobranca ValidarCarteira(string nrBanco, object codigo)
        {
            var texto = codigo == null || codigo is DBNull ? "1" : Convert.ToString(codigo, CultureInfo.InvariantCulture).Trim();
            if (!CarteirasPorBanco.TryGetValue(nrBanco ?? string.Empty, out var validas) || !validas.Contains(texto))
                throw new ArgumentException($"Carteira de cobrança {texto} não aceita pelo banco {nrBanco}.");
            return new CarteiraCobranca { NrBanco = nrBanco, Codigo = texto };
        }
    }
}
