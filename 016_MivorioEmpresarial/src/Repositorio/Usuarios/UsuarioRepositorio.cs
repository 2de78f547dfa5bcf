using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Usuarios;

namespace Mivorio.Empresarial.Repositorio.Usuarios
{
    /// <summary>The system users (TBL_USUARIOS) with the settings the screens read.</summary>
    public partial class UsuarioRepositorio
    {
        /// <summary>The callers hand in the program's repository (or the login's ADODB one); the row is
        /// read through the data context on the program's connection entry, with the code as a parameter.</summary>
        public UsuarioRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The user with the code, or null.</summary>
        public Usuario ObterUsuario(int codigoUsuario)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Usuario>().FirstOrDefault(u => u.Codigo == codigoUsuario);
        }
    }
}
