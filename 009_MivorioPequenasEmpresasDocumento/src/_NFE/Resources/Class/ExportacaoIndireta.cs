/*
 * Holds indirect-export data: the export registration, an access key string and the exported
 * quantity as a decimal.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class ExportacaoIndireta
    {
        public string RegistroExportacao { get; set; }
        public string ChaveAcesso { get; set; }
        public decimal QuantidadeExportada { get; set; }
    }
}
