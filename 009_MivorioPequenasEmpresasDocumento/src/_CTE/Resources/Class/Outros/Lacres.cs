namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
    /// #841
    /// </summary>
    public class Lacres
    {
        /// <summary>
        /// Informar somente os números da tag LacreRodo.nLacre.
        /// </summary>
        public string NumerodoLacre { get; set; }
    }
}
