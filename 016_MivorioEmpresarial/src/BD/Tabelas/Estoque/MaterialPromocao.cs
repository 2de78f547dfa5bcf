/*
 * Maps a product's discount promotion over a date range, with a percentage discount and a flag for
 * sending it to web orders. The database generates the key.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque
{
    /// <summary>Product promotion (TBL_MATERIAIS_PROMOCAO).</summary>
    [Table("TBL_MATERIAIS_PROMOCAO")]
    public class MaterialPromocao
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int CodigoId { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// Both dates are non-nullable, so each mapped promotion has a start and an end.
        /// </summary>
        [Column("DT_INICIO")]
        public DateTime DataInicio { get; set; }

        [Column("DT_FIM")]
        public DateTime DataFim { get; set; }

        [Column("PC_DESCONTO")]
        public decimal PercentualDesconto { get; set; }

        [Column("X_INTEGRACAO_PEDIDO_WEB")]
        public bool IntegracaoPedidosWeb { get; set; }
    }
}
