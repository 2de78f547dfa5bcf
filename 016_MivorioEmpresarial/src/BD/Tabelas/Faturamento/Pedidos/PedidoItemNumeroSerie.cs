using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos
{
    /// <summary>A serial number given to an order item (TBL_PEDIDOS_ITENS_NUMEROS_SERIE).</summary>
    [Table("TBL_PEDIDOS_ITENS_NUMEROS_SERIE")]
    public class PedidoItemNumeroSerie
    {
        [Column("CD_PEDIDO")]
        public int CodigoPedido { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        /// <summary>The order item the number belongs to.</summary>
        [Column("CD_ITEM_PEDIDO")]
        public int CodigoItemPedido { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_NR_SERIE")]
        public string NumeroDsSerie { get; set; }

        /// <summary>The serial number (<see cref="NumeroDsSerie"/>) under the name the order import copies it by.</summary>
        [NotColumn]
        public string NumeroSerie { get => NumeroDsSerie; set => NumeroDsSerie = value; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }
    }
}
