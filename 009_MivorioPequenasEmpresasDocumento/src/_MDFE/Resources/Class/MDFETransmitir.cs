/*
 * Aggregates the parts of a document to transmit into one object graph. The constructor creates
 * only the Lacres and Autorizados lists; Identificacao, Emitente, Modal, DocumentosVinculados,
 * TotalCargaTransportadaEDocumentos and InformacoesAdicionais stay null until the caller assigns
 * them.
 */
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class MDFETransmitir
    {
        public MDFETransmitir()
        {
            Lacres = new List<Lacre>();
            Autorizados = new List<Autorizados>();
        }

        public Identificacao Identificacao { get; set; }
        public Emitente Emitente { get; set; }
        public ModalRodoviario Modal { get; set; }
        public DocumentosFiscaisVinculados DocumentosVinculados { get; set; }        
        public TotalCargaTransportadaEDocumentos TotalCargaTransportadaEDocumentos { get; set; }

        public List<Lacre> Lacres { get; set; }
        public List<Autorizados> Autorizados { get; set; }
        public InformacoesAdicionais InformacoesAdicionais { get; set; }
    }
}
