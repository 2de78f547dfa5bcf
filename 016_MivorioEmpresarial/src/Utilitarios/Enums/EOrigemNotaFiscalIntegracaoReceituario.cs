namespace Mivorio.Empresarial.Utilitarios.Enums
{
    /// <summary>
    /// Which kind of note generated the agronomic prescriptions sent to or cancelled at the Siga
    /// integration (Funcoes.IntegrarReceituarioSiga); no caller names a member yet.
    /// </summary>
    public enum EOrigemNotaFiscalIntegracaoReceituario
    {
        /// <summary>A sales invoice (TBL_NOTAS_FATURAMENTO).</summary>
        NotaFaturamento = 1
    }
}
