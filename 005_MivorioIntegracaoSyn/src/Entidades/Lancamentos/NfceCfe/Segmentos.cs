/*
 * Holds, for one NFC-e/CF-e segment, lists of fiscal document headers, CFOP and federal taxes,
 * document details, and receivable duplicates with their installments.
 */
using System.Collections.Generic;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe
{
    public class Segmentos
    {
        public List<CabecalhoDocumentoFiscal> CabecalhoDocumentoFiscal { get; set; }
        public List<ImpostoCfop> ImpostoCfop { get; set; }
        public List<DetalhamentoDocumentoFiscal> DetalhamentoDocumentoFiscal { get; set; }
        public List<ImpostoFederal> ImpostoFederal { get; set; }
        public List<DuplicataSegmento> DuplicatasReceber { get; set; }
        public List<DuplicataParcelaSegmento> ParcelasDuplicatasReceber { get; set; }
    }
}
