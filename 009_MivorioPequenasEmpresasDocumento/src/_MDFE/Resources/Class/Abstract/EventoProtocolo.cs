namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract
{
    ///<summary>
    /// Classe que implementa o protocolo dos eventos
    ///</summary>
    public class EventoProtocolo : Abstract.Evento
    {
        /// <summary>
        /// Protocol number for the event; the only member this type adds over Evento.
        /// </summary>
        public string Protocolo { get; set; }
    }
}
