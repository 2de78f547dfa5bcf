/*
 * Maps TBL_CME operation natures for LinqToDB, keyed by CD_CME and tied to a company by
 * CD_EMPRESA. Besides the ICMS contributor flags, it carries the IBS/CBS data: an optional
 * operation indicator and tax classification, one flag per reform tax, and the text of the base
 * rules. The Membros026 part adds more flags and the DescricaoCme alias to this same class.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>
    /// Operation nature (TBL_CME) as the invoice and tax-reform screens read it: the ICMS flags that
    /// frm_CME saves (X_ICMS_CONTRIBUINTE, X_ICMS_NAO_CONTRIBUINTE) and the IBS/CBS rules.
    /// </summary>
    [Table("TBL_CME")]
    public partial class Cme
    {
        /// <summary>
        /// The key is a double, so an int code converts implicitly when compared, e.g. 5102 becomes
        /// 5102.0.
        /// </summary>
        [Column("CD_CME"), PrimaryKey]
        public double CodigoCme { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("DS_CME")]
        public string Descricao { get; set; }

        [Column("X_ICMS_CONTRIBUINTE")]
        public bool BoolIcmsContribuinte { get; set; }

        [Column("X_ICMS_NAO_CONTRIBUINTE")]
        public bool BoolIcmsNaoContribuinte { get; set; }

        /// <summary>
        /// Null when the nature has no operation indicator set.
        /// </summary>
        [Column("CD_INDICADOR_OPERACAO")]
        public int? CodigoIndicadorOperacao { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")]
        public int? CodigoClassificacaoTributariaIbsCbs { get; set; }

        /// <summary>
        /// Each of these four flags is separate: state IBS, municipal IBS, CBS and the selective
        /// tax.
        /// </summary>
        [Column("X_CALCULAR_IBS_UF")]
        public bool CalcularIbsUf { get; set; }

        [Column("X_CALCULAR_IBS_MUNICIPAL")]
        public bool CalcularIbsMunicipal { get; set; }

        [Column("X_CALCULAR_CBS")]
        public bool CalcularCbs { get; set; }

        [Column("X_CALCULAR_IMPOSTO_SELETIVO")]
        public bool CalcularImpostoSeletivo { get; set; }

        [Column("DS_REGRA_BASE_IBS_CBS")]
        public string DescricaoRegraBaseIbsCbs { get; set; }

        [Column("DS_REGRA_BASE_IMPOSTO_SELETIVO")]
        public string DescricaoRegraBaseImpostoSeletivo { get; set; }
    }
}
