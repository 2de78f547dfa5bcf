namespace Mivorio.PequenasEmpresas.Mdfe.Resources.Enums
{
    /// <summary>Tipos de evento do MDF-e; o valor é o código tpEvento do leiaute.</summary>
    public enum TipoEvento
    {
        Cancelamento = 110111,
        Encerramento = 110112,
        Pagamento = 110116,
    }
}
