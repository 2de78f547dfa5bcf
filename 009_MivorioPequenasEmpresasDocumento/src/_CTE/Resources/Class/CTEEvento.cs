/*
 * Plain data holder for one event on a CTE: the other properties identify the document, the sender
 * and the moment, and DetalheEvento carries the event-specific payload.
 */
using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class
{
    public class CTEEvento
    {
        public int Orgao { get; set; }
        public string CNPJ { get; set; }
        public string ChaveCTE { get; set; }
        public DateTime DataHoraEvento { get; set; }
        public int TipoEvento { get; set; }
        public string Sequencial { get; set; }
        public Class.Eventos.DetalheEvento DetalheEvento { get; set; }
    }
}
