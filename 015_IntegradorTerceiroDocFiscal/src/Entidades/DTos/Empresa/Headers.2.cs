namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    /// <summary>
    /// Headers the webhook call will carry.
    /// </summary>
    public class Headers
    {
        public string Authorization { get; set; }
    }
}
