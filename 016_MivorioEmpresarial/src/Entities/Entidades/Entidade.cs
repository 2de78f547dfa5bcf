namespace Mivorio.Empresarial.Entities.Entidades
{
    /// <summary>A registered person or company (TBL_ENTIDADES) with the data the screens print and compare.</summary>
    public class Entidade
    {
        public int Codigo { get; set; }
        public string Nome { get; set; }
        public string NumeroCPFCNPJ { get; set; }
        public string NumeroCPFCNPJSemFormatacao { get; set; }
        public string Endereco { get; set; }
        public int? NumeroEndereco { get; set; }
        public string DescricaoComplemento { get; set; }
        public string Bairro { get; set; }
        public string CEP { get; set; }
        public string Telefone { get; set; }
        public int CodigoCidade { get; set; }
        public int? CodigoClassificacao { get; set; }

        /// <summary>X_ENTIDADE_PUBLICA: a public body or a cooperative.</summary>
        public TipoEntidadePublica EntidadePublica { get; set; }
    }
}
