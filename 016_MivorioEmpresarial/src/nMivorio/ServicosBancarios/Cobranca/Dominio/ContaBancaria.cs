namespace nMivorio.ServicosBancarios.Cobranca.Dominio
{
    /// <summary>Branch and current account (each with its check digit) that receives the slips.</summary>
    public class ContaBancaria
    {
        public string Agencia { get; set; }
        public string DigitoAgencia { get; set; }
        public string Conta { get; set; }
        public string DigitoConta { get; set; }

        public static ContaBancaria CriarContaBancaria(string agencia, string digitoAgencia, string conta, string digitoConta)
        {
            return new ContaBancaria { Agencia = agencia, DigitoAgencia = digitoAgencia, Conta = conta, DigitoConta = digitoConta };
        }
    }
}
