namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    /// <summary>
    /// Query string entry of a webhook.
    /// </summary>
    public class TextoConsulta
    {
        public string propertyName { get; set; }
    }
}
