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

        /// <summary>
        /// The professional's registration at CIDASC (TBL_ENTIDADES.NR_CADASTRO_PROFISSIONAL_CIDASC), part of SC's prescription number;
        /// filled when the repository's query selects it (AS CadastroProfissionalCidasc).
        /// </summary>
        public string CadastroProfissionalCidasc { get; set; }
        public int CodigoCidade { get; set; }
        public int? CodigoClassificacao { get; set; }

        /// <summary>X_ENTIDADE_PUBLICA: a public body or a cooperative.</summary>
        public TipoEntidadePublica EntidadePublica { get; set; }

        public string NomeFantasia { get; set; }

        /// <summary>The seller's commission rates: PR_COMISSAO_VENDEDOR, PR_COMISSAO (products), PR_COMISSAO_SERV (services).</summary>
        public decimal ComissaoVendedor { get; set; }
        public decimal ComissaoProduto { get; set; }
        public decimal ComissaoServico { get; set; }

        /// <summary>PR_DESC_BOLETO and NR_DIAS_DESCONTO_BOLETO: the bank-slip discount granted to the customer.</summary>
        public decimal PercentualDescontoBoleto { get; set; }
        public int NumerodiasDescontoBoleto { get; set; }
    }
}
