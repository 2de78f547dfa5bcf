namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    /// <summary>
    /// Standard company reply, a message plus the CNPJ.
    /// </summary>
    public class RetornoPadraoEmpresaDTo
    {
        public string Message { get; set; }
        public DadosEmpresaDTo Data { get; set; }
    }
}
