/*
 * Maps TBL_TITULOS_ARECEBER_PARCELAS_INTEGRACOES_API; each row records that one instalment of a
 * branch's receivable entry went to the sales-force service, with the service's code, a PDF, a
 * deletion flag and the time.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Receivable instalment sent to the sales-force service (TBL_TITULOS_ARECEBER_PARCELAS_INTEGRACOES_API).</summary>
    [Table("TBL_TITULOS_ARECEBER_PARCELAS_INTEGRACOES_API")]
    public class TitulosAReceberParcelasIntegracoesApi
    {
        /// <summary>
        /// Identity: the database numbers it on insert.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// With NumeroParcela it names the instalment; DadosRetornarTitulosAReceberMercos reads the
        /// same CD_LANCAMENTO and NR_PARCELA columns.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("BL_PDF_BOLETO")]
        public byte[] PdfBoleto { get; set; }

        [Column("CD_PARCELA_API")]
        public long CodigoParcelaApi { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
