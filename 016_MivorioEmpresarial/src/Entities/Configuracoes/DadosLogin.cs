using Mivorio.Empresarial.Entities.Usuarios;

namespace Mivorio.Empresarial.Entities.Configuracoes
{
    /// <summary>
    /// What a successful login hands to the program (026 IntegracaoLogin.IntegrarDados): the connection
    /// chosen and the user row that was checked.
    /// </summary>
    public class DadosLogin
    {
        public ConexaoConfiguracao ConexaoConfiguracao { get; set; }

        public Usuario Usuario { get; set; }
    }
}
