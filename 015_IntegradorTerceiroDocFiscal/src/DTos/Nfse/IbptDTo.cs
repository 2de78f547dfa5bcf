namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// Two alternative rate sets. Neither property has a JsonProperty attribute, so both go out
    /// under their C# names.
    /// </summary>
    public class IbptDTo
    {
        /// <summary>
        /// Alíquotas simplificadas do ibpt - Instituto Brasileiro de Pesquisa e Tributação
        /// </summary>
        public SimplificadoDTo Simplificado { get; set; }

        /// <summary>
        /// Alíquotas detalhadas do ibpt - Instituto Brasileiro de Pesquisa e Tributação
        /// </summary>
        public DetalhadoDTo Detalhado { get; set; }
    }
}
