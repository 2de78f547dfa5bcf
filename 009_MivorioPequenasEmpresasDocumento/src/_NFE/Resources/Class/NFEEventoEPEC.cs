/*
 * EPEC payload of an event: state, issue date, invoice type, state registration and a nested
 * EPECDestinatario record that holds the recipient and the totals.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class NFEEventoEPEC
    {
        public UnidadeFederativa UF { get; set; }
        public DateTime DataEmissao { get; set; }
        public TipoNotaFiscal Tipo { get; set; }
        public string InscricaoEstadual { get; set; }
        public EPECDestinatario Destinatario { get; set; }
    }
}
