namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class Headers
    {
        /// <summary>
        /// Serialized as "Authorization" without renaming. It is a value stored with the webhook,
        /// not a header this client sends.
        /// </summary>
        public string Authorization { get; set; }
    }
}
