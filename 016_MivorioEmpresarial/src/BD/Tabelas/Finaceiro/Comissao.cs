using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Finaceiro
{
    /// <summary>
    /// A seller's commission on a receipt (TBL_COMISSAO), written when a receivable of a sale is settled,
    /// on the received value without interest, fine or discount; the columns as 026's settlement reads them.
    /// </summary>
    [Table("TBL_COMISSAO")]
    public class Comissao
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_VENDA")]
        public int CodigoVenda { get; set; }

        [Column("CD_LANCAMENTO_AGRUPADO")]
        public int CodigoLancamento { get; set; }

        [Column("CD_VENDEDOR")]
        public int CodigoVendedor { get; set; }

        [Column("PR_COMISSAO")]
        public decimal PercentualComissao { get; set; }

        [Column("VL_RECEBIMENTO")]
        public decimal ValorRecebimento { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoCliente { get; set; }

        [Column("DT_LANCAMENTO")]
        public DateTime DataLancamento { get; set; }

        [Column("DT_BAIXA")]
        public DateTime DataBaixa { get; set; }

        [Column("DT_VENCIMENTO")]
        public DateTime DataVencimento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }

        [Column("DS_OBS")]
        public string Observacao { get; set; }
    }
}
