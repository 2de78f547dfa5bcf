namespace Mivorio.TEF.Integradores.IntegracaoDTef.Logs.Enumeradores
{
    /// <summary>
    /// One-digit transaction type of the D-TEF debit record. The record is read with Enum.Parse, which
    /// takes the digit as the value; no member is named by the code.
    /// </summary>
    public enum ETipoTransacaoDTef
    {
    }
}
