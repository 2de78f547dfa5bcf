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
        TransferenciaContabilCentroCusto = 16
    }
}
