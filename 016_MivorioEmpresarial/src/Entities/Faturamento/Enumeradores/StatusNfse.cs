namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// Situation of a sales invoice's NFS-e (TBL_NOTAS_FATURAMENTO.CD_STATUS_NFSE), with the codes the
    /// invoice screens show: 1 lot not received, 2 not processed yet, 3 processed with error, 4 authorised,
    /// 5 cancelled.
    /// </summary>
    public enum StatusNfse
    {
        NaoEnviado = 0,
        LoteNaoRecebido = 1,
        EmProcessamento = 2,
        ProcessadoComErro = 3,
        Autorizado = 4,
        Cancelado = 5,
        AutorizadoComCartaDeCorrecao = 6
    }
}
