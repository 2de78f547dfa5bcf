/*
 * Declares the table of the partial Material and its base columns: description, group, unit, NCM,
 * reference, item type, sale price, and the PIS and COFINS DACON rates, tax situations and SPED
 * codes. The [Table] here applies to every partial part of Material, so columns in the other files
 * map to TBL_MATERIAIS too. CD_MATERIAL is the only key.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Item registration (TBL_MATERIAIS).</summary>
    [Table("TBL_MATERIAIS")]
    public partial class Material
    {
        [Column("CD_MATERIAL"), PrimaryKey]
        public int Codigo { get; set; }

        /// <summary>
        /// Four DACON rates, for PIS and COFINS, each with a plain column and an _ENTRADA column.
        /// </summary>
        [Column("NR_ALIQUOTA_COFINS_DACON")]
        public decimal AliquotaCofinsDacon { get; set; }

        [Column("NR_ALIQUOTA_COFINS_DACON_ENTRADA")]
        public decimal AliquotaCofinsDaconEntrada { get; set; }

        [Column("NR_ALIQUOTA_PIS_DACON")]
        public decimal AliquotaPisDacon { get; set; }

        [Column("NR_ALIQUOTA_PIS_DACON_ENTRADA")]
        public decimal AliquotaPisDaconEntrada { get; set; }

        [Column("CD_GRUPO")]
        public int CodigoGrupo { get; set; }

        [Column("CD_NCM")]
        public string CodigoNcm { get; set; }

        [Column("CD_REFENCIA")]
        public string CodigoRefencia { get; set; }

        /// <summary>
        /// Four tax situation codes for PIS and COFINS, each for entry and for exit, all non-null
        /// ints.
        /// </summary>
        [Column("CD_SITUACAO_TRIBUTARIA_COFINS_ENTRADA")]
        public int CodigoSituacaoTributariaCofinsEntrada { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_COFINS_SAIDA")]
        public int CodigoSituacaoTributariaCofinsSaida { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_PIS_ENTRADA")]
        public int CodigoSituacaoTributariaPisEntrada { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_PIS_SAIDA")]
        public int CodigoSituacaoTributariaPisSaida { get; set; }

        /// <summary>
        /// The two SPED codes are strings, not ints.
        /// </summary>
        [Column("CD_TABELA_SPEDTIPO_CREDITO_PIS_COFINS")]
        public string CodigoTabelaSpedtipoCreditoPisCofins { get; set; }

        [Column("CD_TABELA_SPEDTIPO_DEDITO_PIS_COFINS")]
        public string CodigoTabelaSpedtipoDeditoPisCofins { get; set; }

        /// <summary>
        /// Nullable, unlike the situation codes, so an item may have no value here.
        /// </summary>
        [Column("CD_TIPO_APURACAO_DACON")]
        public int? CodigoTipoApuracaoDacon { get; set; }

        /// <summary>
        /// Text, unlike most codes in this class.
        /// </summary>
        [Column("CD_TIPO_ITEM")]
        public string CodigoTipoItem { get; set; }

        [Column("CD_UNIDADE")]
        public int CodigoUnidade { get; set; }

        [Column("DS_DESCRICAO")]
        public string Descricao { get; set; }

        /// <summary>
        /// Flag read together with the DACON columns above.
        /// </summary>
        [Column("X_GERAR_DACON")]
        public bool GerarDacon { get; set; }

        [Column("NR_INDICADOR_PROPRIEDADE")]
        public int IndicadorPropriedade { get; set; }

        [Column("VL_VENDA")]
        public decimal ValorVenda { get; set; }
    }
}
