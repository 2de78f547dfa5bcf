namespace Mivorio.Empresarial.Utilitarios.Enums.GerenciadorEmrepsa
{
    /// <summary>
    /// The e-Doc integration of a branch (TBL_EMPRESAS_FILIAIS.CD_TIPO_INTEGRA_EDOC, the index of
    /// frm_Filial's cmbSincronizarEDoc: "Não", "ZEN 1", "ZEN 2").
    /// </summary>
    public enum ETipoIntegracaoEdoc
    {
        Nao = 0,
        Zen1 = 1,
        Zen2 = 2
    }
}
