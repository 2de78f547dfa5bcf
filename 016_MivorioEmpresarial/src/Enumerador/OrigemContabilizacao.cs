namespace Mivorio.Empresarial.Enumerador
{
    /// <summary>
    /// The origin an other note (TBL_NOTAS_EMITIDAS) is posted to the ledger with; the values are the ledger's
    /// origin codes (OrigemDoLancamento: 31 other incoming notes, 32 other outgoing notes) the posting receives.
    /// </summary>
    public enum OrigemContabilizacao
    {
        /// <summary>An incoming other note (a return).</summary>
        NotaFiscalDevolucao = 31,

        /// <summary>An outgoing other note of products or services.</summary>
        NotaFiscalProdutoPrestacaoServicos = 32,

        /// <summary>A payable paid (the DDA return's payments): the ledger's payables-settlement origin (5).</summary>
        Contas_Pagar_Pagamento = 5
    }
}
