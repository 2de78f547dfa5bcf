namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>
    /// The automatic lot search of the invoicing settings (TBL_NOTAS_FATURAMENTO_CONFIGURACOES.NR_BUSCAR_LOTE_AUTOMATICAMENTE):
    /// 1 takes the lots by entry date, 2 by expiry date, 0 leaves the lot to the user.
    /// </summary>
    public enum TipoBuscaAutomaticaLote
    {
        Nenhum = 0,
        DataEntrada = 1,
        DataVencimento = 2,
    }
}
