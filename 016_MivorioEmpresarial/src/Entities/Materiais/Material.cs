/*
 * Maps TBL_MATERIAIS for LinqToDB; this part of the partial class holds the key, prices,
 * commission, in-state ICMS and the lot, serial and weapon-control flags, and
 * Material.Membros026.cs adds more columns to the same type.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>A material (TBL_MATERIAIS) with the settings the sales and stock screens read (026's frm_Materiais columns).</summary>
    [Table("TBL_MATERIAIS")]
    public partial class Material
    {
        /// <summary>
        /// Primary key without Identity, so an insert sends the code the caller set instead of
        /// letting the database generate it.
        /// </summary>
        [Column("CD_MATERIAL"), PrimaryKey]
        public long Codigo { get; set; }

        [Column("DS_MATERIAL")]
        public string Descricao { get; set; }

        [Column("CD_UNIDADE")]
        public int? CodigoUnidade { get; set; }

        [Column("CD_ORIGEM")]
        public int? CodigoOrigem { get; set; }

        [Column("CD_CALIBRE")]
        public int? CodigoCalibre { get; set; }

        [Column("VL_VENDA")]
        public decimal ValorVenda { get; set; }

        [Column("VL_VENDA_DOIS")]
        public decimal ValorVendaDois { get; set; }

        [Column("NR_PERCENTUAL_COMISSAO")]
        public decimal PercentualComissao { get; set; }

        [Column("AL_ICMS_DENTRO_UF")]
        public decimal AliquotaIcmsDentroUf { get; set; }

        [Column("X_CONTROLE_ESTOQUE_LOTE")]
        public bool ControleEstoqueLote { get; set; }

        [Column("X_USAR_CONTROLE_NUMERO_SERIE")]
        public bool UsarControleNumeroSerie { get; set; }

        /// <summary>
        /// Stored as the column's integer and read as TipoControleArmamento, where 0, 1 and 2 map
        /// to Nao, Arma and Municao.
        /// </summary>
        [Column("CD_CONTROLE_ARMAMENTO")]
        public TipoControleArmamento ControleArmamento { get; set; }
    }
}
