namespace Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal
{
    /// <summary>
    /// A product line of the invoice check screen (frmConferenciaProdutosNotaFiscal): an item of the
    /// invoice with the quantity checked so far, or a product to add (NovoItem/ExcluirItem are the
    /// captions of its button columns). The grid columns are named "col" + the property.
    /// </summary>
    public class DadosNotaFiscalItensConferir
    {
        /// <summary>Id of the invoice item row (TBL_NOTAS_FATURAMENTO_ITENS.CD_ID); 0 for a product to add.</summary>
        public int Codigo { get; set; }
        public int CodigoItem { get; set; }
        public int CodigoMaterial { get; set; }
        public string CodigoBarras { get; set; }
        public string Material { get; set; }
        public decimal Quantidade { get; set; }
        public decimal QuantidadeConferida { get; set; }
        public decimal QuantidadeDiferenca { get; set; }
        public string NovoItem { get; set; }
        public string ExcluirItem { get; set; }
    }
}
