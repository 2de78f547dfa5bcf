namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>An item of a purchase note as the similar-products search filters it: the note it belongs to.</summary>
    public class ItemNotaCompra
    {
        public ItemNotaCompraNota NotaCompra { get; set; } = new ItemNotaCompraNota();
    }

    /// <summary>The purchase note of an item (CD_NOTA_COMPRA).</summary>
    public class ItemNotaCompraNota
    {
        public int CdNotaCompra { get; set; }
    }
}
