namespace Mivorio.Empresarial.IntegracaoBigData.Entidades.RetornosPessoa
{
    /// <summary>The company or person the BigData lookup returns for a CNPJ/CPF, as the registration screens fill it in.</summary>
    public class Pessoa
    {
        /// <summary>Legal name.</summary>
        public string Nome { get; set; }

        /// <summary>Trade name; empty when the registry has none.</summary>
        public string Fantasia { get; set; }

        public string Cnpj { get; set; }

        /// <summary>The phone numbers, separated by "/".</summary>
        public string Telefone { get; set; }

        public string Email { get; set; }

        public string Cep { get; set; }

        public string Logradouro { get; set; }

        /// <summary>The street number, or "S/N".</summary>
        public string Numero { get; set; }

        public string Complemento { get; set; }

        public string Bairro { get; set; }
    }
}
