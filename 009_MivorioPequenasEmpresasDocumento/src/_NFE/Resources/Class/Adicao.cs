/*
 * Holds one import addition: its number, item sequence, foreign manufacturer, item discount and
 * drawback concession act, all as plain settable values.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class Adicao
    {
        public int Numero { get; set; }
        public int Sequencia { get; set; }
        public string FabricanteEstrangeiro { get; set; }
        public decimal DescontoItem { get; set; }
        public string AtoConcessorioDrawback { get; set; }
    }
}
