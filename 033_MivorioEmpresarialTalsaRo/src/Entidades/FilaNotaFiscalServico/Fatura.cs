/*
 * Holds one invoice installment: sequence, number, due date and amount. Every field is a string,
 * so dates and amounts carry whatever format the filler used.
 */
namespace Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico
{
    public class Fatura
    {
        public string NumeroSequencial { get; set; }
        public string NumeroFatura { get; set; }
        public string DataVencimento { get; set; }
        public string ValorFatura { get; set; }
    }
}
