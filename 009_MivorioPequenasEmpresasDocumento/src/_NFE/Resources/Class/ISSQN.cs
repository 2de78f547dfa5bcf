namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Has no members yet, so an ISSQN instance carries no data.
    /// </summary>
    public class ISSQN
    {
    }
}
