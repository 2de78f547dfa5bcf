namespace nMivorio.ServicosBancarios.Cobranca.Dominio
{
    /// <summary>The payer (pagador) of a slip, and the guarantor (sacador avalista) named on it, if any.</summary>
    public class Sacado
    {
        public string Nome { get; set; }
        public string CpfCnpj { get; set; }
        public Endereco Endereco { get; set; }
        public string NomeAvalista { get; set; }
        public string CpfCnpjAvalista { get; set; }

        public static Sacado CriarSacado(string nome, string cpfCnpj, Endereco endereco)
        {
            return new Sacado { Nome = nome, CpfCnpj = cpfCnpj, Endereco = endereco };
        }
    }
}
