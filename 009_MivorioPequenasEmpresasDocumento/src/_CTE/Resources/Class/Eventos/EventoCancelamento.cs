/*
 * Cancellation event data: the referenced protocol number and a free-text justification.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos
{
    public class EventoCancelamento
    {
        public string NumeroProtocolo { get; set; }
        public string Justificativa { get; set; }
    }
}
