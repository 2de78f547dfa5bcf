namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// No attributes, so "message" and "data" bind by property name, ignoring case. This is the
    /// reply to an e-mail request.
    /// </summary>
    public class RetornoEmailDTo
    {
        public string Message { get; set; }

        public DadosEmailDTo Data { get; set; }
    }
}
