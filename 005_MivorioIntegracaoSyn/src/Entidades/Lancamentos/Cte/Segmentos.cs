/*
 * Holds, for one Cte segment, lists of CFOP and federal taxes, receivable duplicates with their
 * installments, and product details.
 */
using System.Collections.Generic;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Cte
{
    public class Segmentos
    {
        public List<ImpostoCfop> ImpostosCfop { get; set; }
        public List<ImpostoFederal> ImpostosFederais { get; set; }
        public List<DuplicataSegmento> DuplicatasAReceber { get; set; }
        public List<DuplicataParcelaSegmento> DuplicatasAReceberParcelas { get; set; }
        public List<DetalhamentoProduto> DetalhamentosProdutos { get; set; }
        /// <summary>
        /// Resolves to the Cte DocumentoFiscal, because both types share this namespace.
        /// </summary>
        public List<DocumentoFiscal> DocumentosFiscais { get; set; }
    }
}
