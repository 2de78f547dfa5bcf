namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>A tax grid item: the operation nature, ICMS, PIS and COFINS rates for a product sold to a state.</summary>
    public class DadosGradeTributariaItem
    {
        public int? CodigoCmeSaida { get; set; }

        public string DescricaoCmeSaida { get; set; }

        public decimal? AliquotaIcms { get; set; }

        public decimal? AliquotaIcmsSubstituto { get; set; }

        public decimal? MargemSituacaoTributaria { get; set; }

        public decimal? PercentualReducaoIcms { get; set; }

        public decimal? PercentualReducaoIcmsSt { get; set; }

        public decimal? AliquotaPis { get; set; }

        public decimal? AliquotaCofins { get; set; }

        /// <summary>The grid item's note, added to the document's important notes.</summary>
        public string Observacoes { get; set; }
    }
}
