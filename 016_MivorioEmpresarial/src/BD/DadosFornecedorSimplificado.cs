namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// Supplier data that the NF-e/NFC-e/NFS-e import screens hand to frmFornecedorSimplificado
    /// (ObterDadosFornecedor) to register the supplier of an imported note.
    /// </summary>
    public class DadosFornecedorSimplificado
    {
        public string Nome { get; set; }
        public string CnpjCpf { get; set; }
        public string InscricaoMunicipal { get; set; }
        public string Endereco { get; set; }
        public string EnderecoNumero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string Cep { get; set; }
        public string Email { get; set; }
    }
}
