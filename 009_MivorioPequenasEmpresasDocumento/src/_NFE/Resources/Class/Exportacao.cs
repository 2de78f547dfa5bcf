/*
 * Holds export data: the drawback concession act string and a nested indirect-export record.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class Exportacao
    {
        public string AtoConsessorioDrawback { get; set; }
        public ExportacaoIndireta ExportacaoIndireta { get; set; }
    }
}
