namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>The stock of a material in a warehouse (TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO).</summary>
    public class EstoqueAlmoxarifado
    {
        public int CodigoMaterial { get; set; }
        public string DescricaoMaterial { get; set; }
        public int CodigoAlmoxarifado { get; set; }
        public decimal NumeroEstoque { get; set; }
    }
}
