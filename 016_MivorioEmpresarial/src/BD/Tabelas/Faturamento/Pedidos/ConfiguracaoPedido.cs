/*
 * Maps a branch's order settings in TBL_CONFIGURACOES_PEDIDOS. ConfiguracaoPedido.Membros026.cs
 * adds further columns to the same partial class, so the two files together make up the row.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos
{
    /// <summary>Order settings of a branch (TBL_CONFIGURACOES_PEDIDOS).</summary>
    [Table("TBL_CONFIGURACOES_PEDIDOS")]
    public partial class ConfiguracaoPedido
    {
        /// <summary>
        /// Not an identity, so an inserted row needs its code set by the caller.
        /// </summary>
        [Column("CD_CONFIGURACAO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// Nullable, so an unset value reads as null rather than false.
        /// </summary>
        [Column("X_AMBIENTE_MOBILE")]
        public bool? AmbienteMobile { get; set; }

        [Column("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR")]
        public bool ValidaEstoqueQuantidadePedidoAnterior { get; set; }

        [Column("CD_FRETE")]
        public int CodigoFrete { get; set; }

        [Column("X_INTEGRAR_PRODUTO_CODIGO_INTELIGENTE")]
        public bool IntegrarProdutoCodigoInteligente { get; set; }

        [Column("X_INTEGRAR_GRADE_TRIBUTARIA")]
        public bool IntegrarGradeTributaria { get; set; }

        [Column("NR_METODO_VALOR_UNITARIO_FATURAMENTO")]
        public int? MetodoValorUnitarioFaturamento { get; set; }

        /// <summary>
        /// The application and company keys of the mobile environment, stored as text.
        /// </summary>
        [Column("DS_MOBILE_CHAVE_APLICACAO")]
        public string MobileChaveAplicacao { get; set; }

        [Column("DS_MOBILE_CHAVE_EMPRESA")]
        public string MobileChaveEmpresa { get; set; }

        /// <summary>
        /// Null when no currency is set.
        /// </summary>
        [Column("CD_MOEDA")]
        public int? CodigoMoeda { get; set; }
    }
}
