namespace Mivorio.Empresarial.Entities.Estoque.TabelaPreco
{
    /// <summary>A price table's price of a material as the invoice item takes it: the table, the unit price, the discount and the commission.</summary>
    public class DadosTabelaPrecoItens
    {
        public int CodigoTabelaPreco { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal PorcentagemDesconto { get; set; }
        public decimal PorcentagemComissao { get; set; }
    }
}
