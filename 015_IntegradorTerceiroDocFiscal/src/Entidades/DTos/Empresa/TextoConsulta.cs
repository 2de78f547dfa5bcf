namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class TextoConsulta
    {
        /// <summary>
        /// The lowercase name serializes as "propertyName", exactly as written.
        /// </summary>
        public string propertyName { get; set; }
    }
}
