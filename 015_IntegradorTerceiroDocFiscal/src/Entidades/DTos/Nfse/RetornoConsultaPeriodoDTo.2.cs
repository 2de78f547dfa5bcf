namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// One page of a period query; HashProximaPagina is the key for the following page.
    /// </summary>
    public class RetornoConsultaPeriodoDTo
    {
        public string HashProximaPagina { get; set; }
        public NotaPeriodo[] Notas { get; set; }
    }
}
