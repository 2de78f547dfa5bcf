namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd.Resources.Class
{
    /// <summary>Códigos de município com significado especial.</summary>
    public static class CodigoCidade
    {
        /// <summary>Município sem código IBGE (exterior).</summary>
        public const int SemCodigoIBGE = 9999999;
    }
}
