namespace Mivorio.Empresarial.IntegracaoTalroLix
{
    /// <summary>
    /// Homologacao is the default value (0), so an unset setting means the test environment.
    /// </summary>
    public enum AmbienteTrabalho
    {
        Homologacao,
        Producao
    }
}
