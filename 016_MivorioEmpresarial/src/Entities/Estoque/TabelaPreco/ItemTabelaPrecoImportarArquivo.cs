namespace Mivorio.Empresarial.Entities.Estoque.TabelaPreco
{
    /// <summary>A line of the CSV file ("code;unit price") whose items are added to a price table.</summary>
    public class ItemTabelaPrecoImportarArquivo
    {
        /// <summary>First column of the file: the product code.</summary>
        public string CodigoMaterial { get; set; }

        /// <summary>Second column: the unit price.</summary>
        public decimal ValorUnitario { get; set; }

        /// <summary>Set once the line was added to the table; not read from the file.</summary>
        public bool ItemInseridoTabelaPreco { get; set; }
    }
}
