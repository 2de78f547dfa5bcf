namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>
    /// Status of an entry (CD_STATUS of the invoices, notes and PDV sales); 2 is the cancelled status
    /// the program's SQL filters out (CD_STATUS &lt;&gt; 2). The members are those the callers name.
    /// </summary>
    public enum EStatusLancamento
    {
        /// <summary>No status yet: an entry not saved.</summary>
        Indefinido = 0,
        Normal = 1,
        Cancelado = 2,
        Excluido = 3,
        Finalizado = 4,
        Autorizada = 5,
        DevolucaoVenda = 6,
        PagamentoRecalculado = 7
    }
}
