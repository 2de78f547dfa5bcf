namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Empresa
{
    /// <summary>
    /// Company registered or updated at the service.
    /// The code reads none of its fields and no file names them, so it holds none.
    /// </summary>
    public class EmpresaEnvio
    {
    }
}
