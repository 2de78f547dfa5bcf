namespace Mivorio.Empresarial.Entities.Padroes.Enum
{
    /// <summary>The program a login is made for (026 logs in as Empresarial).</summary>
    public enum Sistema
    {
        Empresarial
    }
}
