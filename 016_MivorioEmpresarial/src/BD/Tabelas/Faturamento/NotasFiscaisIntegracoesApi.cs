/*
 * Maps an invoice's record with the sales-force service to TBL_NOTAS_FATURAMENTO_INTEGRACOES_API.
 * It holds the invoice's company, branch and launch, the service's order and customer codes, and
 * the document data. It also holds the XML and DANFE files and the times the invoice was
 * integrated and updated.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento
{
    /// <summary>Invoice sent to the sales-force service (TBL_NOTAS_FATURAMENTO_INTEGRACOES_API).</summary>
    [Table("TBL_NOTAS_FATURAMENTO_INTEGRACOES_API")]
    public class NotasFiscaisIntegracoesApi
    {
        /// <summary>
        /// Identity: the database generates this code, so LinqToDB leaves it out of inserts.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        /// <summary>
        /// The service's codes are 64-bit, unlike the invoice's own int codes.
        /// </summary>
        [Column("CD_PEDIDO_MERCOS")]
        public long CodigoPedidoMercos { get; set; }

        [Column("CD_INTEGRACAO")]
        public int CodigoIntegracao { get; set; }

        [Column("CD_CLIENTE_MERCOS")]
        public long CodigoClienteMercos { get; set; }

        [Column("NR_DOCUMENTO")]
        public string Documento { get; set; }

        [Column("DS_SERIE")]
        public string Serie { get; set; }

        [Column("DS_CHAVE_ACESSO")]
        public string ChaveAcesso { get; set; }

        [Column("VL_TOTAL")]
        public decimal ValorTotal { get; set; }

        [Column("DT_EMISSAO")]
        public DateTime DataEmissao { get; set; }

        [Column("BL_XML")]
        public byte[] ArquivoXml { get; set; }

        [Column("BL_DANFE_PDF")]
        public byte[] DanfePdf { get; set; }

        /// <summary>
        /// A flag on the row; setting it leaves the row in the table.
        /// </summary>
        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }
    }
}
