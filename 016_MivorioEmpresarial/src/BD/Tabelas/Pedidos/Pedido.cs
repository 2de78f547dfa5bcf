/*
 * Maps a sales order header of TBL_PEDIDOS for LinqToDB: company and branch, customer entity,
 * seller, payment form and wallet, freight, status, dates and totals. CD_PEDIDO is marked
 * PrimaryKey and Identity, so the database assigns it and LinqToDB leaves it out of the INSERT;
 * the order's lines (PedidoItem) and instalments (PedidoParcela) carry it back in their own
 * CD_PEDIDO column.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Sales order (TBL_PEDIDOS).</summary>
    [Table("TBL_PEDIDOS")]
    public class Pedido
    {
        [Column("CD_PEDIDO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("CD_VENDEDOR")]
        public int CodigoVendedor { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        /// <summary>
        /// TabelaPreco, CodigoTipoPedido, CodigoTransportador and CodigoMoeda are int? so an order
        /// can be saved with those columns NULL; the other codes are plain int and have no empty
        /// state in the object, writing 0 when unset.
        /// </summary>
        [Column("CD_TABELA_PRECO")]
        public int? TabelaPreco { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        [Column("CD_CARTEIRA")]
        public int CodigoCarteira { get; set; }

        [Column("CD_TIPO_PEDIDO")]
        public int? CodigoTipoPedido { get; set; }

        [Column("CD_STATUS")]
        public int CodigoStatus { get; set; }

        [Column("CD_FRETE")]
        public int CodigoFrete { get; set; }

        [Column("DS_OBS")]
        public string Observacao { get; set; }

        [Column("DS_OBS_INTERNA")]
        public string DescricaoObservacaoInterna { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal Quantidade { get; set; }

        [Column("CD_ORIGEM")]
        public int CodigoOrigem { get; set; }

        /// <summary>
        /// DataEmissao and DataEntrega may be NULL, while DataCadastro and DataAtualizacao are
        /// non-nullable DateTime and hold DateTime.MinValue if never set before an insert or
        /// update.
        /// </summary>
        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }

        [Column("DT_ENTREGA")]
        public DateTime? DataEntrega { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }

        [Column("CD_TRANSPORTADOR")]
        public int? CodigoTransportador { get; set; }

        [Column("VL_FRETE")]
        public decimal ValorFrete { get; set; }

        [Column("VL_OUTRAS")]
        public decimal OutrosValores { get; set; }

        [Column("VL_TOTAL")]
        public decimal Valor { get; set; }

        [Column("CD_MOEDA")]
        public int? CodigoMoeda { get; set; }

        [Column("X_INTEGRACAO_MERCOS")]
        public bool DefinirIntegracaoMercus { get; set; }
    }
}
