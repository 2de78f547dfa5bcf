/*
 * Each row carries the material code as text and its linked code, the CME code and text, unit,
 * CFOP and tax situation, quantity and prices, discount, the ICMS, PIS and COFINS rates, bases and
 * amounts, and the IBS/CBS block. CD_ID is an Identity key, so the database assigns it and
 * LinqToDB leaves it out of the INSERT; CD_USUARIO and NR_CHAVE_NFCE are the columns that tie the
 * row to a user and to its header.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Temporarias
{
    /// <summary>
    /// An item row of the NFC-e import work table (TMP_NFCE_IMPORTAR_ITENS): one product of an NFC-e read from XML
    /// for the current user (header: NfceImportar, same NR_CHAVE_NFCE); frm_Importar_NFCe turns it into a purchase
    /// note item. Its columns are those of TMP_NFE_IMPORTAR_ITENS with NR_CHAVE_NFCE for the key.
    /// </summary>
    [Table("TMP_NFCE_IMPORTAR_ITENS")]
    public class NfceImportarItens
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int CodigoId { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("NR_CHAVE_NFCE")]
        public string NumeroChaveNfce { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        /// <summary>
        /// CD_MATERIAL and CD_MATERIAL_VINCULADO are strings, so the material code is kept as text
        /// and the linked code sits in its own column.
        /// </summary>
        [Column("CD_MATERIAL")]
        public string CodigoMaterial { get; set; }

        [Column("CD_MATERIAL_VINCULADO")]
        public string CodigoMaterialVinculado { get; set; }

        [Column("DS_MATERIAL")]
        public string DescricaoMaterial { get; set; }

        [Column("DS_OBS_PRODUTO")]
        public string DescricaoObservacaoProduto { get; set; }

        /// <summary>
        /// CD_CME is int? and is NULL when no CME code is set; DS_CME holds its text separately.
        /// </summary>
        [Column("CD_CME")]
        public int? CodigoCme { get; set; }

        [Column("DS_CME")]
        public string DescricaoCme { get; set; }

        [Column("DS_UNIDADE")]
        public string DescricaoUnidade { get; set; }

        [Column("DS_CFOP")]
        public string DescricaoCfop { get; set; }

        [Column("DS_SITTRIBUTARIA")]
        public string DescricaoSituacaoTributaria { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal NumeroQuantidade { get; set; }

        [Column("VL_UNITARIO")]
        public decimal ValorUnitario { get; set; }

        [Column("VL_TOTAL")]
        public decimal ValorTotal { get; set; }

        /// <summary>
        /// PR_DESCONTO and VL_DESCONTO are both stored; this class does not derive one from the
        /// other.
        /// </summary>
        [Column("PR_DESCONTO")]
        public decimal PercentualDesconto { get; set; }

        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }

        [Column("AL_ICMS")]
        public decimal AliquotaIcms { get; set; }

        [Column("VL_BASE_ICMS")]
        public decimal ValorBaseIcms { get; set; }

        [Column("VL_ICMS")]
        public decimal ValorIcms { get; set; }

        [Column("AL_PIS")]
        public decimal AliquotaPis { get; set; }

        [Column("VL_BASE_PIS")]
        public decimal ValorBasePis { get; set; }

        [Column("VL_PIS")]
        public decimal ValorPis { get; set; }

        [Column("AL_COFINS")]
        public decimal AliquotaCofins { get; set; }

        [Column("VL_BASE_COFINS")]
        public decimal ValorBaseCofins { get; set; }

        [Column("VL_COFINS")]
        public decimal ValorCofins { get; set; }

        /// <summary>
        /// The IBS/CBS CST and classification codes are strings, so they keep any leading zeros.
        /// </summary>
        [Column("CD_CST_IBS_CBS")]
        public string CodigoCstIbsCbs { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")]
        public string CodigoClassificacaoTributariaIbsCbs { get; set; }

        /// <summary>
        /// One base, VL_BASE_IBS_CBS, serves CBS and both IBS parts; each has its own rate and
        /// amount column, with IBS split into state and municipal.
        /// </summary>
        [Column("VL_BASE_IBS_CBS")]
        public decimal ValorBaseIbsCbs { get; set; }

        [Column("AL_CBS")]
        public decimal AliquotaCbs { get; set; }

        [Column("VL_CBS")]
        public decimal ValorCbs { get; set; }

        [Column("AL_IBS_ESTADUAL")]
        public decimal AliquotaIbsEstadual { get; set; }

        [Column("VL_IBS_ESTADUAL")]
        public decimal ValorIbsEstadual { get; set; }

        [Column("AL_IBS_MUNICIPAL")]
        public decimal AliquotaIbsMunicipal { get; set; }

        [Column("VL_IBS_MUNICIPAL")]
        public decimal ValorIbsMunicipal { get; set; }
    }
}
