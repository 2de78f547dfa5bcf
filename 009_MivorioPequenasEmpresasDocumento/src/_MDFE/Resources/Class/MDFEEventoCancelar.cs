using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    /// <summary>
    /// Classe de envio do cancelamento do MDF-e.
    /// </summary>
    public class MDFEEventoCancelar : EventoProtocolo
    {
        /// <summary>
        /// Construtor da classe de cancelamento.
        /// </summary>
        public MDFEEventoCancelar()
        {
            // The event type is fixed at construction so the event XML generator knows which event
            // it is building.
            this.EventoTipo = TipoEvento.Cancelamento;
        }

        /// <summary>
        /// Justificativa do cancelamento do MDF-e.
        /// </summary>
        public string Justificativa { get; set; }
    }
}
