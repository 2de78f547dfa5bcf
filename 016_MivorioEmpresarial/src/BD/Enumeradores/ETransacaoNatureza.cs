namespace Mivorio.Empresarial.BD.Enumeradores
{
    /// <summary>Direction of a stock nature (CD_TRANSACAO of TBL_NATUREZA_ESTOQUE).</summary>
    public enum ETransacaoNatureza
    {
        Entrada = 1,
        Saida = 2
    }
}
