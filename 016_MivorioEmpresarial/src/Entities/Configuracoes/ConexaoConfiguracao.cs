namespace Mivorio.Empresarial.Entities.Configuracoes
{
    /// <summary>
    /// One database connection the login offers (an entry of the program's conexao.xml): its name, the
    /// server, the database and the database user with the deciphered password. IntegracaoLogin copies it
    /// into ConexaoBd.
    /// </summary>
    public class ConexaoConfiguracao
    {
        public string Nome { get; set; }

        public string Servidor { get; set; }

        public string NomeBanco { get; set; }

        public string NomeUsuario { get; set; }

        public string SenhaBanco { get; set; }

        public override string ToString() => Nome;
    }
}
