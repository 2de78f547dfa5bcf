/*
 * Holds one user's shortcut key codes, one int per toolbar action. It has no LinqToDB mapping, so
 * nothing here binds the properties to columns.
 */
namespace Mivorio.Empresarial.Entities.Usuarios
{
    /// <summary>The user's shortcut keys for the screens' toolbar actions (TBL_TECLAS_USUARIO).</summary>
    public class TeclasUsuario
    {
        public int CodigoUsuario { get; set; }
        /// <summary>
        /// Each Tecla value is an integer key code, and nothing here checks its range or duplicates
        /// between actions.
        /// </summary>
        public int TeclaNovo { get; set; }
        public int TeclaEditar { get; set; }
        public int TeclaExcluir { get; set; }
        public int TeclaPesquisar { get; set; }
        public int TeclaImprimir { get; set; }
        public int TeclaSalvar { get; set; }
        public int TeclaCancelar { get; set; }
        public int TeclaAjuda { get; set; }
        public int TeclaInfoTab { get; set; }
        public int TeclaSair { get; set; }
        public int TeclaCampoPesquisar { get; set; }
    }
}
