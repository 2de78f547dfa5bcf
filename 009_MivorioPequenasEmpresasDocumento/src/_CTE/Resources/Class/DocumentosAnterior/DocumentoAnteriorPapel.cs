using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.DocumentosAnterior
{
    /// <summary>
    /// #468
    /// </summary>
    public class DocumentoAnteriorPapel
    {
        /// <summary>
        /// Tipo do Documento Anterior: 00 – CT / 10 - CA / 99 – Outros.
        /// </summary>
        public TipoDocumentoTransporteAnterior TipoDocumentoAnterior { get; set; }

        /// <summary>
        /// Série do CT-e.
        /// </summary>
        public string Serie { get; set; }

        /// <summary>
        /// Subsérie do CT-e.
        /// </summary>
        public string Subserie { get; set; }

        /// <summary>
        /// Número do documento fiscal.
        /// </summary>
        public string NumeroDocumento { get; set; }

        /// <summary>
        /// Data de Emissão.
        /// </summary>
        public DateTime DataEmissao { get; set; }

        /// <summary>
        /// DataEmissao defaults to DateTime.MinValue.
        /// </summary>
        public DocumentoAnteriorPapel()
        {
        }
    }
}
