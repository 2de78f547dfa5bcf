namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
    /// #587
    /// </summary>
    public class ICMSSimplesNacional
    {
        /// <summary>
        /// Indicador de Participação do Simples Nacional.
        /// </summary>
        public bool IndicadorSimplesNacional { get; set; }

        /// <summary>
        /// IndicadorSimplesNacional defaults to false, which is the same as not taking part.
        /// </summary>
        public ICMSSimplesNacional()
        {

        }
    }
}
