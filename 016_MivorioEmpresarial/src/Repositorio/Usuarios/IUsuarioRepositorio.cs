using Mivorio.Empresarial.Entities.Usuarios;

namespace Mivorio.Empresarial.Repositorio.Usuarios
{
    /// <summary>The user look-up the screens hold a user repository by.</summary>
    public interface IUsuarioRepositorio
    {
        Usuario ObterUsuario(int codigoUsuario);
    }

    public partial class UsuarioRepositorio : IUsuarioRepositorio
    {
    }
}
