namespace Mivorio.Empresarial.Entities.Usuarios
{
    /// <summary>What a user (or the user's group) may do on one screen (TBL_USUARIOS_PERMISSOES flags).</summary>
    public interface IPermissoes
    {
        bool Acessar { get; }
        bool Visualizar { get; }
        bool Incluir { get; }
        bool Alterar { get; }
        bool Excluir { get; }
    }
}
