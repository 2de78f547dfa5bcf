namespace Mivorio.LeitorArquivo.Enumeradores
{
    /// <summary>
    /// How LeitorBase.LerDados picks the lines that belong to a record.
    /// </summary>
    public enum TipoIdentificacao
    {
        /// <summary>
        /// The line starts with the identifier characters.
        /// </summary>
        Caracter,

        /// <summary>
        /// The record-type code of the line equals the identifier: position 7 of a CNAB 240 line,
        /// the first position of any other line (CNAB 400).
        /// </summary>
        Tipo
    }
}
