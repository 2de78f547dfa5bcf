/*
 * Carries the totals of a document: three integer document counts, the cargo value, and a gross
 * weight in a UnidadeMedida. Every field keeps zero, or the enum's zero value, until set.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class TotalCargaTransportadaEDocumentos
    {
        public int CteQuantidade { get; set; }
        public int NfeQuantidade { get; set; }
        public int MdfeQuantidade { get; set; }

        //total de carga do MDFe
        public double ValorTotalCarga { get; set; }
        public UnidadeMedida UnidadeMedida { get; set; }

        public double PesoBrutoTotal { get; set; }
    }
}
