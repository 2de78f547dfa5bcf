using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Describes a carried document that is neither a paper invoice nor an NF-e, typed by
    /// TipoDocumentoOriginario.
    /// </summary>
    public class InformacoesOutrosDocumentos
    {
        /// <summary>
        /// Especifica o tipo do documento.
        /// </summary>
        public DocumentoOriginario TipoDocumentoOriginario { get; set; }
        /// <summary>
        /// Descrição do documento outros.
        /// </summary>
        public string DescricaoOutros { get; set; }

        /// <summary>
        /// Número do documento fiscal.
        /// </summary>
        public string NumeroDocumento { get; set; }

        /// <summary>
        /// Data de Emissão.
        /// </summary>
        public DateTime DatadeEmissao { get; set; }
        /// <summary>
        /// Valor Total da Nota Fiscal / Documento.
        /// </summary>
        public decimal ValorDocumento { get; set; }
        /// <summary>
        /// Data prevista de entrega.
        /// </summary>
        public DateTime DataPrevistaEntrega { get; set; }
        /// <summary>
        /// Informações das Unidades de Transporte (Carreta/Reboque/Vagão) que estão sendo transportadas pela Unidade de Carga.
        /// </summary>
        public List<UnidadeTransporte> UnidadedeTransporte { get; set; }
        /// <summary>
        /// Informações das unidades de carga (Containeres/ULD/Outros).
        /// </summary>
        public List<InformacoesUnidadeCarga> InformacoesUnidadeCarga { get; set; }
        /// <summary>
        /// Dates default to DateTime.MinValue and the lists start as null.
        /// </summary>
        public InformacoesOutrosDocumentos()
        {

        }

    }
}
