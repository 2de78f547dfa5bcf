namespace Mivorio.Empresarial.Entities.Compras
{
    /// <summary>A line of the CSV file ("code;quantity") whose items are added to a purchase order.</summary>
    public class ItemOrdemCompraImportarArquivo
    {
        /// <summary>First column of the file: the product code.</summary>
        public string CodigoMaterial { get; set; }

        /// <summary>Second column: the quantity.</summary>
        public decimal Quantidade { get; set; }

        /// <summary>Set once the line was added to the order; not read from the file.</summary>
        public bool ItemInseridoOrdemCompra { get; set; }
    }
}
