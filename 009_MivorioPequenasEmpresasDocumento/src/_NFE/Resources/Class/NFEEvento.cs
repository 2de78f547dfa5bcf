/*
 * Describes one event on an NF-e: the body addressed, the CNPJ or CPF, the access key, the date,
 * the event type and its sequence number, plus one slot for each payload kind.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class NFEEvento
    {
        public UnidadeFederativa Orgao { get; set; }
        public string CNPJCPF { get; set; }
        public string ChaveNFe { get; set; }
        public DateTime DataEvento { get; set; }
        public TipoEvento TipoEvento { get; set; }
        public int SequencialEvento { get; set; }
        /// <summary>
        /// Each payload kind has its own property, and nothing in this class ties the filled one to
        /// TipoEvento, so callers keep the two consistent.
        /// </summary>
        public NFEEventoCancelar Cancelar { get; set; }
        public NFEEventoCartaCorrecao CartaCorrecao { get; set; }
        public NFEEventoManifestacaoDestinatario Manifestacao { get; set; }
        public NFEEventoEPEC EPEC { get; set; }
    }
}
