/*
 * Holds one detail record as plain settable properties, with no parsing, validation or behavior of
 * its own.
 */
namespace dalroLor_DDA.DDA.ServicosBancarios.PagFor
{
    public class RetornoBradesco
    {
        //Registro Detalhe
        public string identificacaoRegistro { get; set; }
        public string TipoInscricao { get; set; }
        public int CodigoLancamento { get; set; }
        public string CPFCNPJ { get; set; }
        public string Entidade { get; set; }
        public string NumeroDocumento { get; set; }
        public int NumeroParcela { get; set; }
        public int NossoNumero { get; set; }
        public string SeuNumero { get; set; }
        /// <summary>
        /// Both dates are kept as strings, so their format is whatever the filling code supplies.
        /// </summary>
        public string DataVencimento { get; set; }
        public string DataPagamento { get; set; }
        public double ValorTitulo { get; set; }
        public double ValorJuro { get; set; }
        public double ValorDesconto { get; set; }
        public double ValorPago { get; set; }
        /// <summary>
        /// Unlike the double amounts above, this balance is decimal, so arithmetic mixing them
        /// needs an explicit cast.
        /// </summary>
        public decimal ValorSaldo { get; set; }
        public string SituacaoAgendamento { get; set; }
    }
}
