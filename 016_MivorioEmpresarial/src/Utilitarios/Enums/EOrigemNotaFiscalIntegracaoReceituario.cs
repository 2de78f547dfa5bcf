namespace Mivorio.Empresarial.Utilitarios.Enums
{
    /// <summary>
    /// Which kind of note generated the agronomic prescriptions sent to or cancelled at the Siga
    /// integration (Funcoes.IntegrarReceituarioSiga); no caller names a member yet.
    /// </summary>
    public enum EOrigemNotaFiscalIntegracaoReceituario
    {
    }
}
