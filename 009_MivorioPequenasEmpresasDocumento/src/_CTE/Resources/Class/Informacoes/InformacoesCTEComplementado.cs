namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Holds only the access key of the CT-e being complemented.
    /// </summary>
    public class InformacoesCTEComplementado
    {
        /// <summary>
        /// Chave de Acesso do CT-e a ser complementado.
        /// </summary>
        public string ChaveCteComplementado { get; set; }
        /// <summary>
        /// ChaveCteComplementado starts as null.
        /// </summary>
        public InformacoesCTEComplementado()
        {

        }

    }
}
