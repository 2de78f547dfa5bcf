namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>
    /// Purpose of the operation of a sales invoice, written as a number in the Syn document line: a
    /// normal sale to a contributor, or a sale for the buyer's own use or consumption.
    /// </summary>
    public static class TipoFinalidadeOperacaoLancamento
    {
        public const int NotaNormal = 0;

        public const int NotaFuturaConsumoPessoal = 1;
    }
}
