/*
 * Holds the event-specific payload of a CTEEvento: a cancellation, a multimodal record, or a list
 * of correction-letter entries.
 */
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos
{
    public class DetalheEvento
    {
        public EventoCancelamento EventoCancelamento { get; set; }

        public EventoMultimodal EventoMultimodal { get; set; }

        public List<EventoCartaCorrecao> EventoCartaCorrecao { get; set; }
    }
}
