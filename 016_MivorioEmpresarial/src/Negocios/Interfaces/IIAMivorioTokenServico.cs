namespace Mivorio.Empresarial.Negocios.Interfaces
{
    /// <summary>The access token of the AI assistant the main window opens for the user.</summary>
    public interface IIAMivorioTokenServico
    {
        string GetToken(string codigoUsuario);
    }
}
