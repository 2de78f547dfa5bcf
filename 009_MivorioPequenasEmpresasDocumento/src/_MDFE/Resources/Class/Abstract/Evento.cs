using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract
{
    /// <summary>
    /// Classe abstrata que implementa a base de um evento
    /// </summary>
    public abstract class Evento
    {
        public string Cnpj { get; set; }
        public string Chave { get; set; }
        /// <summary>
        /// Internal, so callers outside the assembly cannot set the event type; derived event
        /// classes or assembly code must assign it.
        /// </summary>
        internal TipoEvento EventoTipo { get; set; }
    }
}
