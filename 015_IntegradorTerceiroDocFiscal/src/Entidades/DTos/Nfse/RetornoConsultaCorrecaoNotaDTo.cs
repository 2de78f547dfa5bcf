namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// No attributes, so Newtonsoft binds "message" and "data" to these properties by name,
    /// ignoring case. This is the reply to a correction query.
    /// </summary>
    public class RetornoConsultaCorrecaoNotaDTo
    {
        public string Message { get; set; }

        public DadosRetornoConsultaCorrecaoNotaDTo Data { get; set; }
    }
}
