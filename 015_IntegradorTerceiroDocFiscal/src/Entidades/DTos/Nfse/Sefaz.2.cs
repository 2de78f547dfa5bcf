namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Contributor security code pair, sent as given.
    /// </summary>
    public class Sefaz
    {
        public string IdCodigoSegurancaContribuinte { get; set; }
        public string CodigoSegurancaContribuinte { get; set; }
    }
}
