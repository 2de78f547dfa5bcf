namespace Mivorio.Empresarial.Entities.Configuracoes
{
    /// <summary>The database's size as "9.87 GB" and the server's version text (the main window warns near the Express limit).</summary>
    public class DadosTamanhoBanco
    {
        public string TamanhoBanco { get; set; }

        public string Versao { get; set; }
    }
}
