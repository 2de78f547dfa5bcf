namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>A tax grid item: the operation nature and ICMS rates for a product sold to a state.</summary>
    public class DadosGradeTributaria
    {
        public int? CodigoCmeSaida { get; set; }

        public string DescricaoCmeSaida { get; set; }

        public decimal? AliquotaIcms { get; set; }

        public decimal? AliquotaIcmsSubstituto { get; set; }

        public decimal? MargemSituacaoTributaria { get; set; }

        public decimal? PercentualReducaoIcms { get; set; }

        public decimal? PercentualReducaoIcmsSt { get; set; }

        /// <summary>The grid item's note, added to the document's important notes.</summary>
        public string Observacoes { get; set; }
    }
}
