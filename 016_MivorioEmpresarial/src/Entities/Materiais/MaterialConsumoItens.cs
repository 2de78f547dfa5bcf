namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>
    /// A product consumed by a production/other note that the sales-note generation screen lists and
    /// edits (its grid columns are named after the properties) before turning it into invoice items.
    /// </summary>
    public class MaterialConsumoItens
    {
        public int CodigoItem { get; set; }
        public int CodigoMaterial { get; set; }
        public string DescricaoMaterial { get; set; }
        public decimal NumeroQuantidadeApontada { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal ValorTotal { get; set; }
    }
}
