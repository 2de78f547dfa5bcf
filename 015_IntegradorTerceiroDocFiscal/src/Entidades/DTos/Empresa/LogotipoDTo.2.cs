namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    /// <summary>
    /// Logo as reported by the service, by file name only.
    /// </summary>
    public class LogotipoDTo
    {
        public string FileName { get; set; }
    }
}
