namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado
{
    /// <summary>
    /// Holds only the certificate id. With no attribute, it binds to "id" ignoring case.
    /// The id is returned after a certificate is saved.
    /// </summary>
    public class DadosCertificadoDTo
    {
        public string Id { get; set; }
    }
}
