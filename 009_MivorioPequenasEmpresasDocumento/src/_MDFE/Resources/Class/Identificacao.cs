/*
 * Extends IdentificacaoNFeCTeMDFe with the trip details of a document: how it is emitted and
 * transported, where cargo is loaded and unloaded, the states crossed on the way and when the trip
 * starts. MDFETransmitir.Identificacao holds one instance.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using System;
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class Identificacao : IdentificacaoNFeCTeMDFe
    {
        /// <summary>
        /// Both lists start empty rather than null, so callers can append loading municipalities
        /// and route entries directly.
        /// </summary>
        public Identificacao()
        {
            MunicipiosCarregamento = new List<Municipio>();
            Percurso = new List<Percurso>();
        }

        public TipoEmitente TipoEmitente { get; set; }
        public ModalidadeTransporte ModalidadeTransporte { get; set; }
        public TipoEmissao TipoEmissao { get; set; }
        public ProcessoEmissao ProcessoEmissao { get; set; }

        public string UFCarregamento { get; set; }
        public string UFDescarregamento { get; set; }

        public List<Municipio> MunicipiosCarregamento { get; set; }
        public List<Percurso> Percurso { get; set; }

        /// <summary>
        /// Left unset, InicioViagem keeps DateTime.MinValue, like any unassigned DateTime.
        /// </summary>
        public DateTime InicioViagem { get; set; }        
    }
}
