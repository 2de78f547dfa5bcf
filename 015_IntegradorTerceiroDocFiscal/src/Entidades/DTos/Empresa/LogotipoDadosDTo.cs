namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class LogotipoDadosDTo
    {
        public string cnpj { get; set; }

        /// <summary>
        /// Newtonsoft serializes a byte[] as a Base64 string.
        /// </summary>
        public byte[] arquivo { get; set; }
    }
}
