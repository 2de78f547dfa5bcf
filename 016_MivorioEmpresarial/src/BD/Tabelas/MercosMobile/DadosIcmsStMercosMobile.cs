/*
 * Query result for an item's ICMS-ST setting in one destination state: NCM, classification, stock
 * nature, rates, MVA and PMC values, ST type and three update times; with no Table attribute it is
 * read by these column names.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>ICMS-ST setting of an integrated product for one destination state (tax grid of the branch).</summary>
    public class DadosIcmsStMercosMobile
    {
        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("CD_NCM")]
        public string CodigoNcm { get; set; }

        [Column("DS_ESTADO")]
        public string DescricaoEstado { get; set; }

        [Column("DS_CLASSIFICACAO")]
        public string DescricaoClassificacao { get; set; }

        /// <summary>
        /// Nullable, so a row may come without a stock nature.
        /// </summary>
        [Column("CD_NATUREZA_ESTOQUE")]
        public int? CodigoNaturezaEstoque { get; set; }

        [Column("VL_ALIQUOTA_ICMS")]
        public decimal AliquotaIcms { get; set; }

        [Column("VL_ALIQUOTA_ICMS_ST")]
        public decimal AliquotaIcmsSt { get; set; }

        [Column("VL_MVA")]
        public decimal ValorMva { get; set; }

        [Column("VL_PMC")]
        public decimal ValorPmc { get; set; }

        [Column("DS_TIPO_ST")]
        public string DescricaoTipoSt { get; set; }

        /// <summary>
        /// The item, the grid and the grid item each have their own nullable update time, so any
        /// one of them may be absent on its own.
        /// </summary>
        [Column("DT_ATUALIZACAO_MATERIAL")]
        public DateTime? DataAtualizacaoMaterial { get; set; }

        [Column("DT_ATUALIZACAO_GRADE")]
        public DateTime? DataAtualizacaoGrade { get; set; }

        [Column("DT_ATUALIZACAO_GRADE_ITEM")]
        public DateTime? DataAtualizacaoGradeItem { get; set; }
    }
}
