namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// No attributes, so keys bind to the property names without regard to case. It holds one page
    /// of a period query; HashProximaPagina is the key for the following page.
    /// </summary>
    public class RetornoConsultaPeriodoDTo
    {
        public string HashProximaPagina { get; set; }

        public NotaPeriodo[] Notas { get; set; }
    }
}
