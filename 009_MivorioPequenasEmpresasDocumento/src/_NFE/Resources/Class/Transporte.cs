/*
 * Transport data of an invoice, holding only the freight modality enum.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class Transporte
    {
        public ModalidadeFrete Frete { get; set; }
    }
}
