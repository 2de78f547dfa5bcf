namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// One free-text observation, keyed by Campo.
    /// </summary>
    public class ObservacoesContribuinte
    {
        /// <summary>
        /// Identificação do campo a ser preenchido.
        /// </summary>
        public string Campo { get; set; }

        /// <summary>
        /// Texto de uso livre do contribuinte.
        /// </summary>
        public string Texto { get; set; }

        /// <summary>
        /// Both strings start as null.
        /// </summary>
        public ObservacoesContribuinte()
        {

        }

    }
}
