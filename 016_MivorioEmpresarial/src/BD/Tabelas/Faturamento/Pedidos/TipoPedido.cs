/*
 * Maps an order type in TBL_TIPO_PEDIDO: its description, whether it takes part in the web order
 * integration, and who created and last changed it.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos
{
    /// <summary>Order type (TBL_TIPO_PEDIDO).</summary>
    [Table("TBL_TIPO_PEDIDO")]
    public class TipoPedido
    {
        /// <summary>
        /// Identity, so the database assigns the code on insert.
        /// </summary>
        [Column("CD_TIPO_PEDIDO"), PrimaryKey, Identity]
        public int CodigoTipoPedido { get; set; }

        [Column("DS_TIPO_PEDIDO")]
        public string DescricaoTipoPedido { get; set; }

        [Column("X_INTEGRACAO_PEDIDO_WEB")]
        public bool IntegracaoPedidoWeb { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizacao { get; set; }

        /// <summary>
        /// Nullable; no creation date is mapped for this table.
        /// </summary>
        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
