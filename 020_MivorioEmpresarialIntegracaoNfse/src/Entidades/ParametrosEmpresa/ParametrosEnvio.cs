namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.ParametrosEmpresa
{
    /// <summary>
    /// The company's NFS-e parameters.
    /// The code reads none of its fields and no file names them, so it holds none.
    /// </summary>
    public class ParametrosEnvio
    {
    }
}
