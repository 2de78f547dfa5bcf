/*
 * Maps the cost ledger TBL_MATERIAIS_KARDEX_CUSTO for LinqToDB; each row gives an item's average
 * cost at a branch on a movement date.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Cost history of an item (TBL_MATERIAIS_KARDEX_CUSTO).</summary>
    [Table("TBL_MATERIAIS_KARDEX_CUSTO")]
    public partial class MaterialKardexCusto
    {
        /// <summary>
        /// LinqToDB's Update and Delete find the row by this key alone.
        /// </summary>
        [Column("CD_KARDEX_CUSTO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DT_MOVIMENTO")]
        public DateTime DataMovimento { get; set; }

        [Column("VL_CUSTO_MEDIO")]
        public decimal ValorCustoMedio { get; set; }
    }
}
