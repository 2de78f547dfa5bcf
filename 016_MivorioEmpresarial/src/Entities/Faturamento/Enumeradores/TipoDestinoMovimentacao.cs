namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// Destination of an operation, as the first digit of a CFOP groups it: inside the state of origin,
    /// to another state, abroad.
    /// </summary>
    public enum TipoDestinoMovimentacao
    {
        Interna = 1,
        Interestadual = 2,
        Exterior = 3
    }
}
