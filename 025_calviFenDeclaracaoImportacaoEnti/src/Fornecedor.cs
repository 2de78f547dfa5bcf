namespace calviFen.DeclaracaoImportacao.Entities
{
    /// <summary>
    /// Supplier of an import declaration, taken from its first addition; fields the declaration
    /// does not carry hold placeholders.
    /// </summary>
    public class Fornecedor
    {
        public string RazaoSocial { get; set; }
        public string NomeFantasia { get; set; }
        public string PaisNome { get; set; }
        public int PaisBacen { get; set; }
        public string Estado { get; set; }
        public string Cidade { get; set; }
        public int Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string Endereco { get; set; }
        public string Cnpj { get; set; }
        public string Cep { get; set; }
        public string InscEstadual { get; set; }
    }
}
