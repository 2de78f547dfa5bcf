/*
 * Data holder of eleven string fields and one Double amount, all auto-properties with no checks.
 * Barcode, seal and date values are kept as raw text, so their format is left to whoever fills or
 * writes the record.
 */
using System;

namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_N
{
    public class AnexoC35
    {
        public String identificacaoTributo { get; set; }
        public String codigoReceita { get; set; }
        public String tipoInscricao { get; set; }
        public String cpfCnpjContribuinte { get; set; }
        public String codigoBarras { get; set; }
        public String identificadorFGTS { get; set; }
        public String lacreConectividadeSocial { get; set; }
        public String digitoLacreConectividadeSocial { get; set; }
        public String nomeContribuinte { get; set; }
        public String dataPagamento { get; set; }
        public Double valorPagamento { get; set; }
        public String complementoregistro { get; set; }

        public AnexoC35()
        { 
            
        }
    }
}
