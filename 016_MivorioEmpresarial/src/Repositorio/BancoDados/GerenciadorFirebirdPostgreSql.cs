namespace Mivorio.Empresarial.DBO
{
    /// <summary>
    /// The connection to the tax integration's database (TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO): Firebird when the connection's
    /// name says so or its port is Firebird's (3050), else PostgreSQL; the connection string and the linq2db provider name for it.
    /// </summary>
    public class GerenciadorFirebirdPostgreSql
    {
        public const string Firebird = "Firebird";
        public const string PostgreSql = "PostgreSQL";

        private string _usuario;
        private string _senha;
        private string _nomeBanco;
        private string _servidor;
        private string _porta;
        private string _tipoBanco = PostgreSql;

        public void DefinirConexao(string codigo, string usuario, string senha, string nomeBanco, string servidor, string porta, string nome)
        {
            _usuario = usuario;
            _senha = senha;
            _nomeBanco = nomeBanco;
            _servidor = servidor;
            _porta = porta;
            _tipoBanco = (nome ?? "").ToUpperInvariant().Contains("FIREBIRD") || porta == "3050" ? Firebird : PostgreSql;
        }

        public string RetornarStringConexao()
        {
            return _tipoBanco == Firebird
                ? $"DataSource={_servidor};Port={_porta};Database={_nomeBanco};User={_usuario};Password={_senha};Dialect=3;Charset=NONE"
                : $"Host={_servidor};Port={_porta};Database={_nomeBanco};Username={_usuario};Password={_senha}";
        }

        public string ObterTipoBanco()
        {
            return _tipoBanco;
        }
    }
}
