/*
 * Adds to the partial FormaPagamento the description, minimum instalment value, web-order and
 * active flags, CD_CARTEIRA code and last-update date; LinqToDB maps them onto the table that
 * FormaPagamento.cs declares.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Payment term (TBL_FINANCEIRO_FORMAS_PAGAMENTO): the columns the sales-force integration (034) reads.</summary>
    public partial class FormaPagamento
    {
        [Column("DS_FORMA_PAGAMENTO")]
        public string Descricao { get; set; }

        [Column("VL_MINIMO_PARCELA")]
        public decimal ValorMinimoParcela { get; set; }

        [Column("X_INTEGRACAO_PEDIDO_WEB")]
        public bool IntegradoPedidoWeb { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        /// <summary>
        /// Nullable, so a term with no CD_CARTEIRA value reads as null.
        /// </summary>
        [Column("CD_CARTEIRA")]
        public int? CodigoCarteira { get; set; }

        /// <summary>
        /// Nullable, so a term that has never been updated can read as null.
        /// </summary>
        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
