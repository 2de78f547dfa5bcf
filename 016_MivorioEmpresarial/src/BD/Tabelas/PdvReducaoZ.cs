/*
 * Maps one Z reading of TBL_PDV_REDUCAO_Z for LinqToDB: the printer it came from (CD_IMPRESSORA),
 * its date, the Z and restart counters, the first and last document numbers it covers, and the
 * ICMS breakdown and sale totals as decimal amounts. The PrimaryKey attribute sits on CD_PDV,
 * exposed as Codigo, so LinqToDB updates and deletes by object identify the row by that column
 * alone.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Z reading of a fiscal printer (TBL_PDV_REDUCAO_Z).</summary>
    [Table("TBL_PDV_REDUCAO_Z")]
    public partial class PdvReducaoZ
    {
        [Column("CD_PDV"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_IMPRESSORA")]
        public int CodigoImpressora { get; set; }

        [Column("DT_REDUCAO_Z")]
        public DateTime DataReducaoZ { get; set; }

        [Column("NR_CONTADOR_REDUCAO_Z")]
        public int NumeroContadorReducaoZ { get; set; }

        [Column("NR_CONTADOR_REINICIO")]
        public int NumeroContadorReinicio { get; set; }

        /// <summary>
        /// NR_DOCUMENTO_INICIAL and NR_DOCUMENTO_FINAL bound the document range of the reading; the
        /// class does not check that the first is not above the last.
        /// </summary>
        [Column("NR_DOCUMENTO_FINAL")]
        public int NumeroDocumentoFinal { get; set; }

        [Column("NR_DOCUMENTO_INICIAL")]
        public int NumeroDocumentoInicial { get; set; }

        [Column("DS_OBSERVACOES")]
        public string Observacoes { get; set; }

        [Column("VL_ICMS_ACRESCIMO")]
        public decimal ValorIcmsAcrescimo { get; set; }

        [Column("VL_ICMS_CANCELADO")]
        public decimal ValorIcmsCancelado { get; set; }

        [Column("VL_ICMS_DESCONTO")]
        public decimal ValorIcmsDesconto { get; set; }

        [Column("VL_ICMS_ISENTO")]
        public decimal ValorIcmsIsento { get; set; }

        [Column("VL_ICMS_NAO_INCIDENCIA")]
        public decimal ValorIcmsNaoIncidencia { get; set; }

        [Column("VL_ICMS_SUBSTITUICAO_TRIBUTARIA")]
        public decimal ValorIcmsSubstituicaoTributaria { get; set; }

        [Column("VL_TOTAL_BRUTO")]
        public decimal ValorTotalBruto { get; set; }

        [Column("VL_TOTAL_GERAL")]
        public decimal ValorTotalGeral { get; set; }

        [Column("VL_VENDA_LIQUIDA")]
        public decimal ValorVendaLiquida { get; set; }
    }
}
