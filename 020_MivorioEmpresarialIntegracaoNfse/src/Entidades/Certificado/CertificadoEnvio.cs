namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Certificado
{
    /// <summary>
    /// Certificate registered at the service.
    /// The code reads none of its fields and no file names them, so it holds none.
    /// </summary>
    public class CertificadoEnvio
    {
    }
}
