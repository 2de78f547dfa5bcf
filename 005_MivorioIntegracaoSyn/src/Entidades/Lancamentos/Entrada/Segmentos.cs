/*
 * Holds, for one incoming segment, the DocumentoFiscal lines of this namespace together with CFOP,
 * federal, IBS/CBS, state and withheld taxes. It also holds product details, payable duplicates
 * with their installments, and cost centres.
 */
using System.Collections.Generic;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada
{
    public class Segmentos
    {
        /// <summary>
        /// Resolves to Entrada.DocumentoFiscal, the type that shares this namespace.
        /// </summary>
        public List<DocumentoFiscal> DocumentosFiscais { get; set; }
        public List<ImpostoCfop> ImpostosCfop { get; set; }
        public List<DetalhamentoProduto> DetalhamentosProdutos { get; set; }
        public List<ImpostoFederal> ImpostosFederais { get; set; }
        public List<DuplicataSegmento> DuplicatasAPagar { get; set; }
        public List<DuplicataParcelaSegmento> DuplicatasAPagarParcelas { get; set; }
        public List<ImpostoIbsCbs> ImpostosIbsCbs { get; set; }
        public List<ImpostoEstadual> ImpostosEstaduais { get; set; }
        public List<ImpostoRetidoEntrada> ImpostosRetidos { get; set; }
        public List<CentroCusto> CentroCustos { get; set; }
    }
}
