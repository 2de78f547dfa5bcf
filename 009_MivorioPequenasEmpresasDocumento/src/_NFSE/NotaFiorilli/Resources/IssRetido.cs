namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources
{
    /// <summary>ISS retido, com o código ABRASF (1 = retido, 2 = não retido).</summary>
    public enum IssRetido
    {
        IssRetido = 1,
        IssNaoRetido = 2
    }
}
