namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
    /// Fisco observation. Texto names the field and Conteudo holds its content.
    /// </summary>
    public class ObservacoesFisco
    {
        /// <summary>
        /// Identificação do campo.
        /// </summary>
        public string Texto { get; set; }

        /// <summary>
        /// Conteúdo da observação do fisco.
        /// </summary>
        public string Conteudo { get; set; }

        /// <summary>
        /// Both strings start as null.
        /// </summary>
        public ObservacoesFisco()
        {

        }

    }
}
