namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// TEF provider of a point of sale; Mivorio.TEF.Tef picks its integrator by it.
    /// </summary>
    public enum TipoTef
    {
        SiTef,
        DTef
    }
}
