namespace Mivorio.Empresarial.IntegracaoTalroLix
{
    /// <summary>
    /// Homologacao is the default value (0), so an unset setting means the test environment;
    /// Desenvolvimento is the name the configuration flag gives it.
    /// </summary>
    public enum AmbienteTrabalho
    {
        Homologacao,
        Producao,
        Desenvolvimento = Homologacao
    }
}
