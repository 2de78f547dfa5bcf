/*
 * Maps a PDV sale header: customer, company, branch, payment term, printer, note series, status,
 * coupon number and date, NF-e key and return status, discount and total. It implements Ifiltros,
 * so it has to provide every member that interface declares.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>PDV sale (TBL_PDV).</summary>
    [Table("TBL_PDV")]
    public partial class LancamentoPdv : Ifiltros
    {
        /// <summary>
        /// Nullable, so a sale may have no customer.
        /// </summary>
        [Column("CD_CLIENTE")]
        public int? CodigoCliente { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// Holds a code from the same CD_FORMA_PAGAMENTO column that keys FormaPagamento.
        /// </summary>
        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        [Column("CD_IMPRESSORA")]
        public int CodigoImpressora { get; set; }

        /// <summary>
        /// CD_PDV is the key and also the column through which LancamentoPdvItens rows point back
        /// to their sale.
        /// </summary>
        [Column("CD_PDV"), PrimaryKey]
        public int CodigoPdv { get; set; }

        /// <summary>
        /// A string, so the series keeps its text form.
        /// </summary>
        [Column("CD_SERIE_NOTA")]
        public string CodigoSerieNota { get; set; }

        [Column("CD_STATUS")]
        public int CodigoStatus { get; set; }

        /// <summary>
        /// Nullable, unlike CodigoStatus, so a sale may have no NF-e return status.
        /// </summary>
        [Column("CD_STATUS_NFE_RETORNO")]
        public int? CodigoStatusNfeRetorno { get; set; }

        /// <summary>
        /// Required, while DataEmissao below may be null.
        /// </summary>
        [Column("DT_CUPOM_FISCAL")]
        public DateTime DataCupomFiscal { get; set; }

        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }

        [Column("NR_CHAVE_NFE")]
        public string NumeroChaveNfe { get; set; }

        [Column("NR_CUPOM_FISCAL")]
        public int NumeroCupomFiscal { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }

        [Column("DS_OBSERVACAO")]
        public string Observacao { get; set; }

        /// <summary>
        /// Header discount, separate from each line's VL_DESCONTO_ITEM.
        /// </summary>
        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }

        [Column("VL_TOTAL_CUPOM")]
        public decimal ValorTotalCupom { get; set; }
    }
}
