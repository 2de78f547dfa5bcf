using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
{
    /// <summary>
    /// A company as the login's company choice reads it (SEL_EMPRESAS): name, CNPJ, state and the settings of
    /// the tax-transparency text the session keeps.
    /// </summary>
    [Table("SEL_EMPRESAS")]
    public class DadosConsultaEmpresa
    {
        [Column("CD_EMPRESA"), PrimaryKey]
        public int CodigoEmpresa { get; set; }

        [Column("DS_EMPRESA")]
        public string DescricaoEmpresa { get; set; }

        [Column("NR_CPFCNPJ")]
        public string NumeroCnpjcpf { get; set; }

        [Column("DS_UF")]
        public string DescricaoUf { get; set; }

        [Column("NR_PADRAO_LEI_TRANSPARENCIA")]
        public int NumeroPadraoLeiTransparencia { get; set; }

        [Column("NR_METODO_GERAR_OBS_LEI_TRANSPARENCIA")]
        public int NumeroMetodoGerarObsLeiTransparencia { get; set; }

        [Column("NR_METODO_GERAR_OBSERVACAO_IMPOSTO_SERVICO")]
        public int NumeroMetodoGerarObservacaoImpostoServico { get; set; }
    }

    /// <summary>
    /// A branch as the login's branch choice reads it (SEL_EMPRESAS_FILIAIS): name, CNPJ, state, the PAF-ECF and
    /// web-service flags, the code of the company at Mivorio Tributário and the company's EAN prefix.
    /// </summary>
    [Table("SEL_EMPRESAS_FILIAIS")]
    public class DadosConsultaEmpresaFilial
    {
        [Column("CD_EMPRESA"), PrimaryKey(0)]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL"), PrimaryKey(1)]
        public int CodigoFilial { get; set; }

        [Column("DS_FILIAL")]
        public string DescricaoFilial { get; set; }

        [Column("NR_CPFCNPJ")]
        public string NumeroCpfcnpj { get; set; }

        [Column("DS_UF")]
        public string DescricaoUf { get; set; }

        [Column("X_PAF_ECF")]
        public bool? BoolPafEcf { get; set; }

        [Column("X_INTEGRACAO_WEBSERVICE")]
        public bool BoolIntegracaoWebservice { get; set; }

        [Column("DS_URL_WEBSERVICE")]
        public string DescricaoUrlWebservice { get; set; }

        [Column("CD_EMPRESA_MIVORIO")]
        public string CodigoEmpresaMivorio { get; set; }

        [Column("NR_EAN")]
        public string NumeroEan { get; set; }
    }
}
