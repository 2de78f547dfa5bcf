/*
 * Links a branch's payment term to its code in the sales-force service, in
 * TBL_FINANCEIRO_FORMAS_PAGAMENTO_INTEGRACOES_API, with a deleted flag and the integration time.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Finaceiro.Cadastros
{
    /// <summary>Payment term sent to the sales-force service (TBL_FINANCEIRO_FORMAS_PAGAMENTO_INTEGRACOES_API).</summary>
    [Table("TBL_FINANCEIRO_FORMAS_PAGAMENTO_INTEGRACOES_API")]
    public class FormaPagamentoIntegracaoApi
    {
        /// <summary>
        /// Generated by the database on insert.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        /// <summary>
        /// Nullable, unlike CD_TIPO_PEDIDO_API in TipoPedidoIntegracaoApi, so a row can exist
        /// without the service's code.
        /// </summary>
        [Column("CD_FORMA_PAGAMENTO_API")]
        public long? CodigoFormaPagamentoApi { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
