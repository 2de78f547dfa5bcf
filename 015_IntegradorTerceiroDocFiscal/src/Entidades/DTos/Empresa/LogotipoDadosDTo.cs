/*
 * Pairs a company CNPJ with the raw bytes of a logo file.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class LogotipoDadosDTo
    {
        public string cnpj { get; set; }

        public byte[] arquivo { get; set; }
    }
}
