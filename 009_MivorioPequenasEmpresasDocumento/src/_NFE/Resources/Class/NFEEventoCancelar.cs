/*
 * Cancellation payload of an event: the protocol string and the justification text.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class NFEEventoCancelar 
    {
        public string Protocolo { get; set; }
        public string Justificativa { get; set; }
    }
}
