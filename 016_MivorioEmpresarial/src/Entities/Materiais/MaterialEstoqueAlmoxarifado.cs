using System;

namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>
    /// A material's stock in a warehouse with its last purchase and average cost, as the production
    /// consumption screen reads it from the stock query (CD_MATERIAL, NR_ESTOQUE, DT_ULTIMA_COMPRA,
    /// VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO, DS_MATERIAL) to warn about a zero or negative balance.
    /// </summary>
    public class MaterialEstoqueAlmoxarifado
    {
        public int CodigoMaterial { get; set; }
        public string DescricaoMaterial { get; set; }
        public int CodigoAlmoxarifado { get; set; }
        public decimal NumeroEstoque { get; set; }
        public DateTime? DataUltimaCompra { get; set; }
        public decimal ValorUltimaCompra { get; set; }
        public decimal ValorCustoMedio { get; set; }
    }
}
