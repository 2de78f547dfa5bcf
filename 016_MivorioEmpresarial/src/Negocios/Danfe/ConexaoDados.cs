namespace Mivorio.Empresarial.Entities.DadosConexao
{
    /// <summary>The report connection the DANFE printing passes on: server, database, user and password of the report database.</summary>
    public class ConexaoDados
    {
        public string ServerNameRelatorio { get; set; }
        public string DataBaseRealatorio { get; set; }
        public string UsuarioBanco { get; set; }
        public string SenhaBanco { get; set; }
    }
}
