namespace Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
{
    /// <summary>
    /// An other note (TBL_NOTAS_EMITIDAS, keyed by CD_NOTA) as the payment-term rules, the note import
    /// and the sales-note generation see it: the header values of every sales document, the
    /// salesperson (CD_VENDEDOR), the NF-e key (NR_CHAVE_NFE) and the total (VL_TOTAL).
    /// </summary>
    public class OutrasNotas : LancamentoFaturamento
    {
        public int? CodigoVendedor { get; set; }
        public string ChaveNfe { get; set; }
        public decimal Valor { get; set; }

        /// <summary>The note's collection wallet (CD_CARTEIRA).</summary>
        public int? CodigoCarteira { get; set; }

        /// <summary>The sales note already generated from this note for its industrialised products (CD_NOTA_PRODUTO_INDUSTRIALIZADO); 0 or null when none.</summary>
        public int? CodigoNotaProdutoIndustrializado { get; set; }

        /// <summary>The note's document type (CD_TIPO_DOCUMENTO).</summary>
        public int CodigoTipoDocumento { get; set; }

        public string Observacao { get; set; }
    }
}
