using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Usuarios
{
    /// <summary>
    /// Services on one system user (TBL_USUARIOS.CD_CODUSUARIO).
    /// </summary>
    public partial class UsuarioServico
    {
        private readonly int _codigoUsuario;

        public UsuarioServico(int codigoUsuario)
        {
            _codigoUsuario = codigoUsuario;
        }

        /// <summary>
        /// Marks that the user opened the commercial notice (the AvisoChat notice) so it is not
        /// offered again (TBL_USUARIOS.X_VISUALIZOU_AVISO_STONE, see TBL_USUARIOS_AVISO_STONE.sql).
        /// </summary>
        public void VisualizouAvisoStone()
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_USUARIOS SET X_VISUALIZOU_AVISO_STONE = @visualizou WHERE CD_CODUSUARIO = @codigo",
                    new DataParameter("visualizou", true), new DataParameter("codigo", _codigoUsuario));
        }
    }
}
