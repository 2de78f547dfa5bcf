namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    /// <summary>
    /// CNPJ plus logo file bytes.
    /// </summary>
    public  class LogotipoDadosDTo
    {
        public string cnpj { get; set; }
        public byte[] arquivo { get; set; }
    }
}
