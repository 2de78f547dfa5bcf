namespace Mivorio.Empresarial.BD.Tabelas.Materiais
{
    /// <summary>
    /// An item's pricing and tax data as the sales simulator (frm_Simulador_Venda) shows it: description,
    /// unit, tax grid, estimated margins of the item and of its subgroup, sale price and the ICMS/ST/IPI rates.
    /// </summary>
    public class DadosMaterial
    {
        public string DescricaoMaterial { get; set; }
        public string DescricaoAbreviatura { get; set; }
        public decimal PorcentagemDespesaAlocadaMarkup { get; set; }
        public int? CodigoGradeTributaria { get; set; }
        public string DescricaoGradeTributaria { get; set; }
        public decimal NumeroLucroEstimado { get; set; }
        public decimal NumeroLucroEstimadoSubgrupo { get; set; }
        public decimal NumeroLucroMinimoEstimado { get; set; }
        public decimal NumeroLucroMinimoEstimadoSubgrupo { get; set; }
        public decimal ValorVenda { get; set; }
        public decimal AliquotaIcmsDentroUf { get; set; }
        public decimal NumeroPercentualRedIcms { get; set; }
        public decimal NumeroMargemSituacaoTributaria { get; set; }
        public decimal PorcentagemReducaoSt { get; set; }
        public decimal AliquotaIpi { get; set; }
    }
}
