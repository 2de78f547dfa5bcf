/*
 * Period query holding a CNPJ, a start date, an end date and a hash for fetching the next page.
 */
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class NotaPeriodoDTo
    {
        public string Cnpj { get; set; }
        public DateTime DataInicial { get; set; }
        public DateTime DataFinal { get; set; }
        public string HashProximaPagina { get; set; }
    }
}
