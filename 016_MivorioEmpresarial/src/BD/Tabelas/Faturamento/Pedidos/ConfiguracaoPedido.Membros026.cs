using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos
{
    /// <summary>The order settings 026's screens read (frm_Pedidos_Configuracoes' fields on TBL_CONFIGURACOES_PEDIDOS).</summary>
    public partial class ConfiguracaoPedido
    {
        /// <summary>The sales-force platform the orders are integrated with (1 and 2 switch on its menu).</summary>
        [Column("NR_PLATAFORMA_INTEGRACAO")]
        public int? NumeroPlataformaIntegracao { get; set; }

        /// <summary>The customers' financial blocks are sent to the sales-force platform.</summary>
        [Column("X_ENVIA_BLOQUEIO")]
        public bool EnviaBloqueio { get; set; }

        [Column("X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO")]
        public bool ObrigatorioInformarTipoPedido { get; set; }

        /// <summary>The item types (";"-separated) an order's items must have to generate a production order.</summary>
        [Column("DS_TIPO_ITEM_ORDEM_PRODUTO")]
        public string TipoItemOrdemProduto { get; set; }
    }
}
