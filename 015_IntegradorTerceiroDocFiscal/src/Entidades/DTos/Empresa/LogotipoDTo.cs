/*
 * Logo information in a company query reply, holding only the file name.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class LogotipoDTo
    {
        public string FileName { get; set; }
    }
}
