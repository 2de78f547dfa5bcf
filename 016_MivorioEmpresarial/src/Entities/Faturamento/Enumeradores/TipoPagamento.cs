namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// What a document's payment is, as the screens hand it to PagamentoLancamentoServico; it is written
    /// to the payment line (NR_TIPO_PAGAMENTO, 1 for a receivable as 026's NF-e import writes it).
    /// AVista and APrazo (paid now, paid later) are what the NF-e entry and NFCom import screens hand their
    /// cash-register update, which takes a different branch for each; they are never written.
    /// </summary>
    public enum TipoPagamento
    {
        Receber = 1,
        Pagar = 2,
        AVista = 3,
        APrazo = 4,

        /// <summary>A daily cash entry (not a title): the NFS-e import's cash-register update takes its branch; never written.</summary>
        ALancamento = 5,

        /// <summary>A settlement of an order's account (the orders' collective print generates its payments with it); the next free code, as no SQL names one.</summary>
        Acerto = 6,
    }
}
