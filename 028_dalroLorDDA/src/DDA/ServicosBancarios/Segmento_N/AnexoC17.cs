/*
 * Holds one record's payment fields as auto-properties with no validation. Dates and the
 * competence month are unparsed strings and the four amounts are Double, and anything not assigned
 * stays null or 0.
 */
using System;

namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_N
{
    public class AnexoC17
    {
        public String identificacaoTributo { get; set; }
        public String codigoPagamento { get; set; }
        public String mesAnoCompetencia { get; set; }
        public String cnpjContribuinte { get; set; }
        public Double valorPagamento { get; set; }
        public Double valorInss { get; set; }
        public Double ValorOutrasEntidades { get; set; }
        public Double valorArrecadado { get; set; }
        public String dataArrecadacao { get; set; }
        public String nomeContribuinte { get; set; }

        public AnexoC17()
        { 
            
        }
    }
}
