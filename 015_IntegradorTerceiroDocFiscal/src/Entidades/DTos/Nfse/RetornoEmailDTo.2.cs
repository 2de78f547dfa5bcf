namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Reply to an e-mail request: message plus data.
    /// </summary>
    public class RetornoEmailDTo
    {
        public string Message { get; set; }
        public DadosEmailDTo Data { get; set; }
    }
}
