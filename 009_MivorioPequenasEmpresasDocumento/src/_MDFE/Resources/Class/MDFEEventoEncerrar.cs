using System;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    /// <summary>
    /// Classe de envio do encerramento do MDF-e.
    /// </summary>
    public class MDFEEventoEncerrar : EventoProtocolo
    {
        /// <summary>
        /// Construtor da classe de encerramento.
        /// </summary>
        public MDFEEventoEncerrar()
        {
            // The event type is fixed at construction; the data for this event follows in the
            // properties below.
            this.EventoTipo = TipoEvento.Encerramento;
        }

        /// <summary>
        /// Data do Encerramento: AAAA-MM-DDTHH:MM:DD(Ex:2018-03-01T02:00:00).
        /// </summary>
        public DateTime Encerramento { get; set; }

        /// <summary>
        /// UF de encerramento.
        /// </summary>
        public UnidadeFederativa Uf { get; set; }

        /// <summary>
        /// Código do Município de encerramento.
        /// </summary>
        public string MunicipioCodigo { get; set; }  
    }
}
