namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado
{
    /// <summary>
    /// Id returned after a certificate is saved.
    /// </summary>
    public class DadosCertificadoDTo
    {
        public string Id { get; set; }
    }
}
