namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #1237
    /// </summary>
    public class AutorizadosCTe
    {
        /// <summary>
        /// Número do CNPJ ou CPF.
        /// </summary>
        public string CNPJCPF { get; set; }
        /// <summary>
        /// CNPJCPF holds either a CNPJ or a CPF number in one string.
        /// </summary>
        public AutorizadosCTe()
        {
          
        }
        
    }
}
