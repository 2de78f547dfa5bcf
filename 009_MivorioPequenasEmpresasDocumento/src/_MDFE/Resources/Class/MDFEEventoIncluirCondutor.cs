using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    /// <summary>
    /// Classe de envio do condutor para o MDF-e.
    /// </summary>
    public class MDFEEventoIncluirCondutor : Evento
    {
        /// <summary>
        /// Construtor da classe de condutor.
        /// </summary>
        public MDFEEventoIncluirCondutor()
        {
            // Derives from Evento, not EventoProtocolo, so this event carries no protocol number
            // and is not checked for one.
            this.EventoTipo = TipoEvento.InclusaoCondutor;
        }

        /// <summary>
        /// Condutor do MDF-e.
        /// </summary>
        public Condutor Condutor { get; set; }

    }
}
