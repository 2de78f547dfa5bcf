namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Certificado
{
    /// <summary>
    /// The "data" of a delete result. The code reads none of its fields and no file names them,
    /// so it holds none.
    /// </summary>
    public class DadosRetornoDeletar
    {
    }
}
