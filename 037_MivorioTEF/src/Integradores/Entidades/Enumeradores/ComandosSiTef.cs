namespace Mivorio.TEF.Integradores.Entidades.Enumeradores
{
    /// <summary>
    /// Actions the integrators take for the command codes the SiTef library returns; InformacoesSitef maps
    /// the codes to these.
    /// </summary>
    public enum ComandosSiTef
    {
        Desconhecido,
        LerInformacoes,
        EscreverTexto,
        LimparTexto,
        SelecionarOpcao,
        InformarOpcao,
        InformarDado,
        InformarValorTransacao,
        InformarPergunta,
        InformarDadoTerminal,
        LerMessagemErro,
        RemoverDadosTela,
        Cancelamento,
        QrCode,
        RemoverQrCode,
        AguardandoPagamentoPix,
        EscreberRecibo,
        LerNSU
    }
}
