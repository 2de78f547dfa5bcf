namespace Mivorio.Empresarial.Entities.Financeiro.Enumeradores
{
    /// <summary>
    /// Origin of an accounting entry, carried by the Syn ledger lines and their log rows. The
    /// members are those the Syn services of 032 compare against.
    /// </summary>
    public enum OrigemContabilizacao
    {
        CompraEntradaMercadoria = 1,
        OutrosEntradaMercadoria = 2,
        DevolucaoCompra = 3,
        NotaServico = 4,
        ConhecimentoTransporte = 5,
        ServicoContaPagar = 6,
        ServicoContaReceber = 7,
        BaixaAPagar = 8,
        BaixaAReceber = 9,
        BaixaAReceberCartao = 10,
        BaixaPagamentoEmitido = 11,
        AcrescimoReceber = 12,
        DescontosReceber = 13,
        ManutencaoCheques = 14,
        TransferenciaBancariaCentroCusto = 15,
        TransferenciaContabilCentroCusto = 16,

        // The settlements 026 posts, valued by the ledger's origin codes (calviFen OrigemDoLancamento,
        // as jalneMex.Contabilizacao.OrigemContabilizacao names them): 5 payables settled, 6 receivables
        // settled, 9 receivables of a sales invoice settled. They share values with the Syn members above.
        BaixaTitulosAPagar = 5,
        BaixaTitulos = 6,
        Baixa = 6,
        frm_Financeiro_Baixa_Titulos_Baixa_Multipla = 6,
        NotaFaturamentoCostumizada = 9
    }
}
