/*
 * A customer's receivable instalment as read by a query, with due and payment dates, value,
 * balance, PDF bytes and grouping data; the two NotColumn members are set by code, never read from
 * SQL.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Receivable instalment of a customer, with its link to the sales-force service when it was sent.</summary>
    public class DadosRetornarTitulosAReceberMercos
    {
        [Column("CD_LANCAMENTO")]
        public int Codigo { get; set; }

        /// <summary>
        /// Maps the same CD_LANCAMENTO column as Codigo.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public int CodigoTituloReceber { get; set; }

        [Column("CD_PARCELA")]
        public long CodigoParcela { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("DT_VENCIMENTO")]
        public DateTime DataVencimento { get; set; }

        [Column("DT_PAGAMENTO")]
        public DateTime? DataPagamento { get; set; }

        [Column("VL_VALOR")]
        public decimal Valor { get; set; }

        [Column("VL_SALDO")]
        public decimal ValorSaldo { get; set; }

        /// <summary>
        /// Raw PDF bytes; a NULL column reads as null.
        /// </summary>
        [Column("BL_PDF_BOLETO")]
        public byte[] PdfBoleto { get; set; }

        [Column("DS_OBSERVACAO")]
        public string Observacao { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }

        [Column("DT_ATUALIZACAO_BAIXA")]
        public DateTime? DataAtualizacaoBaixa { get; set; }

        [Column("X_BOLETO_AGRUPADO")]
        public bool IsBoletoAgrupado { get; set; }

        /// <summary>
        /// Nullable, read beside IsBoletoAgrupado, so a row may carry no grouped entry code.
        /// </summary>
        [Column("CD_LANCAMENTO_AGRUPADO")]
        public int? CodigoLancamentoAgrupado { get; set; }

        /// <summary>
        /// Not mapped: LinqToDB neither reads nor writes it, so it stays False until code sets it.
        /// </summary>
        [NotColumn]
        public bool IsExcluirTitulo { get; set; }

        /// <summary>
        /// Not mapped, so after a query it stays null until code attaches the matching
        /// TitulosAReceberParcelasIntegracoesApi row.
        /// </summary>
        [NotColumn]
        public TitulosAReceberParcelasIntegracoesApi ParcelaIntegracaoApi { get; set; }
    }
}
