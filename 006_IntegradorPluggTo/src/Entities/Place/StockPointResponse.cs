namespace IntegradorPluggTo.Entities.Place
{
    /// <summary>
    /// Answer of a stock write for one sku and branch; only its presence is checked.
    /// </summary>
    public sealed class StockPointResponse
    {
    }
}
