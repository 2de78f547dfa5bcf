namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
	/// #908 Informações referentes ao CT-e que será substituído pelo CT-e atual.
	/// </summary>
    public class TomadorNaoICMS
    {
        /// <summary>
        /// Preencher com a chave do CT-e Anulado.
        /// </summary>
        public string ChaveCTeAnulacao { get; set; }

        /// <summary>
        /// ChaveCTeAnulacao starts as null.
        /// </summary>
        public TomadorNaoICMS()
        {
        }
    }
}
