namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>
    /// Status of an entry (CD_STATUS of the invoices, notes and PDV sales); 2 is a finished entry and 4
    /// a cancelled one (a PDV sale is cancelled when CD_STATUS = 4). The members are those the callers name.
    /// </summary>
    public enum EStatusLancamento
    {
        /// <summary>No status yet: an entry not saved.</summary>
        Indefinido = 0,
        Normal = 1,
        Cancelado = 4,
        Excluido = 3,
        Finalizado = 2,
        Autorizada = 5,
        DevolucaoVenda = 6,
        PagamentoRecalculado = 7,

        // The names 026's screens test. Their values follow 026's own SQL on CD_STATUS of
        // TBL_NOTAS_FATURAMENTO and TBL_NOTAS_EMITIDAS: a new entry is written with 1, invoicing
        // writes 2 (with DT_SAIDA), cancelling or a denied NF-e writes 4. These share values with
        // the members above (Finalizado = 2, Cancelado = 4).

        /// <summary>Not saved yet: the entry is being added.</summary>
        Add = 0,
        Pendente = 1,
        EmAberto = 1,
        NaoBaixado = 1,
        NotaSalva = 1,
        PreNota = 1,
        PreVenda = 1,
        Previa = 1,
        Faturado = 2,
        Faturada = 2,
        Faturamento = 2,
        FaturadoEstoque = 2,
        FaturadoEntregue = 2,
        LancamentoFaturado = 2,
        MovimentoFaturado = 2,
        FinalizadoParcial = 2,
        Fechado = 2,
        Fechada = 2,
        Confirmado = 2,
        Confirmada = 2,
        Lancado = 2,
        Lancada = 2,
        Emitida = 2,
        Gravado = 2,
        Liberado = 2,
        Aprovar = 2,
        Baixado = 2,
        Recebido = 2,
        Importado = 2,
        Importada = 2,
        RPS = 2,
        Transmitida = 2,
        Enviado = 2,
        Manifestado = 2,
        ContingenciaFSDA = 2,
        EmiteECCF_FiscalizaCFID = 2,
        CartaCorrecaoAutorizada = 2,
        CancelamentoAutorizado = 4,
        NFeSCancelada = 4,
        Inutilizada = 4
    }
}
