using System.ComponentModel;

namespace Mivorio.Empresarial.Entities.Usuarios.Enum
{
    /// <summary>
    /// Screens whose rights the services look up; the description is the form's name
    /// (TBL_FORMULARIOS.DS_NOMEFORM), the key 026's own permission checks use.
    /// </summary>
    public enum FormularioUsuarioEnum
    {
        [Description("frm_Autorizar_Permissoes")]
        AutorizacaoPermissao = 1,

        [Description("frm_Notas_Faturamento")]
        PrincipalNotaFaturamento = 2,
    }
}
