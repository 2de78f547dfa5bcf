namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Reply to a correction query: message plus one data object.
    /// </summary>
    public class RetornoConsultaCorrecaoNotaDTo
    {
        public string Message { get; set; }
        public DadosRetornoConsultaCorrecaoNotaDTo Data { get; set; }
    }
}
