/*
 * The payee of a slip: BancoNordeste takes the header name and the account fields from its
 * ContaBancaria.
 */
namespace nMivorio.ServicosBancarios.Cobranca.Dominio
{
    /// <summary>The payee (beneficiário) issuing the slips, with its agreement and account.</summary>
    public class Cedente
    {
        public string Codigo { get; set; }
        public string Nome { get; set; }
        public string CpfCnpj { get; set; }
        public string Convenio { get; set; }
        public Endereco Endereco { get; set; }
        public ContaBancaria ContaBancaria { get; set; }

        /// <summary>
        /// Builds the payee from its parts; Convenio is not set here.
        /// </summary>
        public static Cedente CriarCedente(string codigo, string nome, string cpfCnpj, Endereco endereco, ContaBancaria contaBancaria)
        {
            return new Cedente { Codigo = codigo, Nome = nome, CpfCnpj = cpfCnpj, Endereco = endereco, ContaBancaria = contaBancaria };
        }
    }
}
