/*
 * Plain data holder with no behaviour: every member is an auto-property without checks. Dates stay
 * as unparsed strings and amounts as Double, so unset strings are null and unset amounts are 0.
 */
using System;

namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_N
{
    public class AnexoC16_18
    {
        public String identificacaoTributo { get; set; }
        public String codigoReceita { get; set; }
        public String tipoInscricao { get; set; }
        public String cpfCnpjContribuinte { get; set; }
        public String periodoApuracao { get; set; }
        public String numeroReferencia { get; set; }
        public Double valorPrincipal { get; set; }
        public Double valorTotal { get; set; }
        public String dataVencimento { get; set; }
        public String dataPagamento { get; set; }
        public String nomeContribuinte { get; set; }

        public AnexoC16_18()
        { 
            
        }
    }
}
