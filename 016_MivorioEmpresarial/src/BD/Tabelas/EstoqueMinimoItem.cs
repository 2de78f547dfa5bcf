namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// An item below its minimum stock, as frm_Aviso_Estoque_Minimo takes it from its grids
    /// (CD_FORNECEDOR, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_ESTOQUE_MINIMO, VL_VENDA) to open a
    /// quotation or a purchase order.
    /// </summary>
    public class EstoqueMinimoItem
    {
        public int CodigoFornecedor { get; set; }
        public int CodigoMaterial { get; set; }
        public string DescricaoMaterial { get; set; }
        public string DescricaoUnidade { get; set; }
        public decimal QuantidadeEstoqueMinima { get; set; }
        public decimal ValorVenda { get; set; }
    }
}
