/*
 * Beyond the columns NfceImportarItens also has, each row carries the NF-e-only data of a product:
 * origin, XML barcode and NCM, a unit conversion, ICMS substitution, reductions and margin, IPI,
 * import duty and IOF, FCP, Simples Nacional credit, fuel (ANP) data, withheld, deferred and own
 * ICMS, the destination-state split, IBS/CBS reductions and effective rates, and export
 * references. As the import copies rows by column in SQL, the Column names rather than the
 * property names are what that copy depends on; CD_ID is left to the database on insert.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Temporarias
{
    /// <summary>
    /// An item row of the NF-e import work table (TMP_NFE_IMPORTAR_ITENS): one product of an NF-e read from XML
    /// for the current user, with its taxes as the XML gives them; the note's header is TMP_NFE_IMPORTAR (same
    /// NR_CHAVE_NFE, CD_FORNECEDOR copied from it). frm_Importar_NFe fills it and the import copies it into the
    /// note items (INSERT ... SELECT ... FROM TMP_NFE_IMPORTAR_ITENS).
    /// </summary>
    [Table("TMP_NFE_IMPORTAR_ITENS")]
    public class NfeImportarItens
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int CodigoId { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        /// <summary>
        /// NR_CHAVE_NFE matches the header's key, and together with CD_USUARIO it groups one user's
        /// items of one note.
        /// </summary>
        [Column("NR_CHAVE_NFE")]
        public string NumeroChaveNfe { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        /// <summary>
        /// CD_MATERIAL is the product code from the XML kept as text; CD_MATERIAL_VINCULADO holds
        /// the linked code, also as text.
        /// </summary>
        [Column("CD_MATERIAL")]
        public string CodigoMaterial { get; set; }

        [Column("CD_MATERIAL_VINCULADO")]
        public string CodigoMaterialVinculado { get; set; }

        [Column("DS_MATERIAL")]
        public string DescricaoMaterial { get; set; }

        [Column("DS_OBS_PRODUTO")]
        public string DescricaoObservacaoProduto { get; set; }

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

        [Column("CD_CST_IBS_CBS")]
        public string CodigoCstIbsCbs { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")]
        public string CodigoClassificacaoTributariaIbsCbs { get; set; }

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

        /// <summary>
        /// CD_ORIGEM and CD_ORIGEM_COMBUSTIVEL are plain int, so an unset value writes 0 rather
        /// than NULL.
        /// </summary>
        [Column("CD_ORIGEM")]
        public int CodigoOrigem { get; set; }

        /// <summary>
        /// CD_FORNECEDOR is int? and holds NULL when the header has no supplier code to copy.
        /// </summary>
        [Column("CD_FORNECEDOR")]
        public int? CodigoFornecedor { get; set; }

        /// <summary>
        /// CD_CODBARRA_XML is exposed as CodigoCodbarra; the barcode is kept as text.
        /// </summary>
        [Column("CD_CODBARRA_XML")]
        public string CodigoCodbarra { get; set; }

        [Column("CD_NCM")]
        public string CodigoNcm { get; set; }

        /// <summary>
        /// CD_UNIDADE_CONVERSAO is int? and DS_UNIDADE_CONVERSAO is text; both are NULL when no
        /// conversion unit is set.
        /// </summary>
        [Column("CD_UNIDADE_CONVERSAO")]
        public int? CodigoUnidadeConversao { get; set; }

        [Column("DS_UNIDADE_CONVERSAO")]
        public string DescricaoUnidadeConversao { get; set; }

        /// <summary>
        /// The ICMS substitution rate, base and amount, PR_REDUCAO_ST and the margin are stored
        /// independently; nothing here recomputes one from the others.
        /// </summary>
        [Column("AL_ICMS_SUBST")]
        public decimal AliquotaIcmsSubst { get; set; }

        [Column("VL_BASE_ICMS_SUBST")]
        public decimal ValorBaseIcmsSubst { get; set; }

        [Column("VL_ICMS_SUBST")]
        public decimal ValorIcmsSubst { get; set; }

        [Column("PR_REDUCAO")]
        public decimal PercentualReducao { get; set; }

        [Column("PR_REDUCAO_ST")]
        public decimal PercentualReducaoSt { get; set; }

        [Column("NR_MARGEM_SITUACAO_TRIBUTARIA")]
        public decimal NumeroMargemSituacaoTributaria { get; set; }

        [Column("AL_IPI")]
        public decimal AliquotaIpi { get; set; }

        [Column("VL_BASE_IPI")]
        public decimal ValorBaseIpi { get; set; }

        [Column("VL_IPI")]
        public decimal ValorIpi { get; set; }

        /// <summary>
        /// VL_ADUANEIRO, VL_BASE_II, VL_II and VL_IOF are plain decimals, so a new object holds 0
        /// for each and that 0 is written on insert.
        /// </summary>
        [Column("VL_ADUANEIRO")]
        public decimal ValorAduaneiro { get; set; }

        [Column("VL_BASE_II")]
        public decimal ValorBaseIi { get; set; }

        [Column("VL_II")]
        public decimal ValorIi { get; set; }

        [Column("VL_IOF")]
        public decimal ValorIof { get; set; }

        /// <summary>
        /// PR_FCP and PR_FCP_ST sit beside their amounts VL_FCP_ICMS and VL_FCP_ST; rate and amount
        /// are stored independently.
        /// </summary>
        [Column("VL_FCP_ICMS")]
        public decimal ValorFcpIcms { get; set; }

        [Column("PR_FCP")]
        public decimal PercentualFcp { get; set; }

        [Column("VL_FCP_ST")]
        public decimal ValorFcpSt { get; set; }

        [Column("PR_FCP_ST")]
        public decimal PercentualFcpSt { get; set; }

        [Column("VL_OUTROS_CREDITOS")]
        public decimal ValorOutrosCreditos { get; set; }

        [Column("PR_CREDITO_SIMPLES_NACIONAL")]
        public decimal PercentualCreditoSN { get; set; }

        [Column("PR_BIOCOMBUSTIVEL")]
        public decimal PercentualBiocombustivel { get; set; }

        /// <summary>
        /// CD_MATERIAL_ANP and DS_MATERIAL_ANP are text and PR_BIOCOMBUSTIVEL is a decimal; when
        /// unset they are null and 0.
        /// </summary>
        [Column("CD_MATERIAL_ANP")]
        public string CodigoMaterialAnp { get; set; }

        [Column("DS_MATERIAL_ANP")]
        public string DescricaoMaterialAnp { get; set; }

        [Column("CD_ORIGEM_COMBUSTIVEL")]
        public int CodigoOrigemCombustivel { get; set; }

        /// <summary>
        /// NR_UF_ORIGEM is an int? exposed as DescricaoUfOrigem; it holds a number, not text, and
        /// can be NULL.
        /// </summary>
        [Column("NR_UF_ORIGEM")]
        public int? DescricaoUfOrigem { get; set; }

        /// <summary>
        /// The ICMS subject to withholding, the ICMS withheld earlier and the deferred ICMS each
        /// have an amount and a percentage column; VL_ICMS_PROPRIO and PR_ICMS_MONO have no partner
        /// column here.
        /// </summary>
        [Column("VL_ICMS_SUJEITO_RETENCAO")]
        public decimal ValorIcmsSujeitoRetencao { get; set; }

        [Column("PR_ICMS_SUJEITO_RETENCAO")]
        public decimal PercentualIcmsSujeitoRetencao { get; set; }

        [Column("VL_ICMS_RETIDO_ANTERIORMENTE")]
        public decimal ValorIcmsRetidoAnteriormente { get; set; }

        [Column("PR_ICMS_RETIDO_ANTERIORMENTE")]
        public decimal PercentualIcmsRetidoAnteriormente { get; set; }

        [Column("VL_ICMS_DIFERIDO")]
        public decimal ValorIcmsDiferido { get; set; }

        [Column("PR_ICMS_DIFERIDO")]
        public decimal PercentualIcmsDiferido { get; set; }

        [Column("VL_ICMS_PROPRIO")]
        public decimal ValorIcmsProprio { get; set; }

        [Column("PR_ICMS_MONO")]
        public decimal PercentualIcmsMono { get; set; }

        /// <summary>
        /// The UF_DEST and UF_REMET columns keep the destination-state ICMS and FCP bases and
        /// amounts and the sender state's ICMS as separate decimals.
        /// </summary>
        [Column("VL_BASE_ICMS_UF_DEST")]
        public decimal BaseIcmsUfDestino { get; set; }

        [Column("VL_BASE_FCP_UF_DEST")]
        public decimal BaseFcpUfDestino { get; set; }

        [Column("VL_FCP_UF_DEST")]
        public decimal ValorFcpUfDestino { get; set; }

        [Column("VL_ICMS_UF_DEST")]
        public decimal ValorIcmsUfDestino { get; set; }

        [Column("VL_ICMS_UF_REMET")]
        public decimal ValorIcmsUfRemetente { get; set; }

        /// <summary>
        /// VL_ICMS_DESONERADO is kept apart from VL_ICMS.
        /// </summary>
        [Column("VL_ICMS_DESONERADO")]
        public decimal ValorIcmsDesonerado { get; set; }

        /// <summary>
        /// For CBS and each IBS part, the reduction rate and the effective rate sit in their own
        /// columns beside AL_CBS and the AL_IBS columns; this class does not derive the effective
        /// rate from the others.
        /// </summary>
        [Column("AL_REDUCAO_CBS")]
        public decimal AliquotaReducaoCbs { get; set; }

        [Column("AL_REDUCAO_IBS_ESTADUAL")]
        public decimal AliquotaReducaoIbsEstadual { get; set; }

        [Column("AL_REDUCAO_IBS_MUNICIPAL")]
        public decimal AliquotaReducaoIbsMunicipal { get; set; }

        [Column("AL_EFETIVA_CBS")]
        public decimal AliquotaEfetivaCbs { get; set; }

        [Column("AL_EFETIVA_IBS_ESTADUAL")]
        public decimal AliquotaEfetivaIbsEstadual { get; set; }

        [Column("AL_EFETIVA_IBS_MUNICIPAL")]
        public decimal AliquotaEfetivaIbsMunicipal { get; set; }

        /// <summary>
        /// NR_CHAVE_EXPORTACAO_ITEM is text and NR_QUANTIDADE_EXPORTACAO a decimal exposed as
        /// QuantidadeExportacao; when unset they are null and 0.
        /// </summary>
        [Column("NR_CHAVE_EXPORTACAO_ITEM")]
        public string NumeroChaveExportacaoItem { get; set; }

        [Column("NR_QUANTIDADE_EXPORTACAO")]
        public decimal QuantidadeExportacao { get; set; }
    }
}
