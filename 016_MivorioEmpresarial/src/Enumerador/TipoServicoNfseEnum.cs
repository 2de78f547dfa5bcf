namespace Mivorio.Empresarial.Enumerador
{
    /// <summary>Which NFS-e web service of a city is called: sending the RPS or querying it (it picks the WSDL address).</summary>
    public enum TipoServicoNfseEnum
    {
        Transmissao = 1,
        Consulta = 2
    }
}
