using System;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// One line of a bank statement (OFX or CNAB 240), with the bank, account and period of its file.
    /// Debits have a negative valor.
    /// </summary>
    public class DadosConciliacaoFinanceiraArquivo
    {
        public int idBanco { get; set; }
        public string idContaCorrente { get; set; }
        public string digitoContaCorrente { get; set; }
        public DateTime dataInicialArquivo { get; set; }
        public DateTime dataFinalArquivo { get; set; }
        public DateTime data { get; set; }
        public string nrDocumento { get; set; }
        public decimal valor { get; set; }
        /// <summary>C (credit) or D (debit).</summary>
        public string tipo { get; set; }
        public string complemento { get; set; }
        public bool encontrado { get; set; }

        public decimal valorPositivo()
        {
            return Math.Abs(valor);
        }
    }
}
