namespace Mivorio.Empresarial.Entities.Faturamento.Pedidos
{
    /// <summary>A line of the CSV file ("code;quantity") whose items are added to a sales order.</summary>
    public class ItemPedidoImportarArquivo
    {
        /// <summary>First column of the file: the product code.</summary>
        public string CodigoMaterial { get; set; }

        /// <summary>Second column: the quantity.</summary>
        public decimal Quantidade { get; set; }

        /// <summary>Set once the line was added to the order; not read from the file.</summary>
        public bool ItemInseridoPedido { get; set; }
    }
}
