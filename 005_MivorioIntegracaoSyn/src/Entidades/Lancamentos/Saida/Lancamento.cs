/*
 * Groups the data of one outgoing batch: the suppliers and products shared by the batch, plus a
 * list of Segmentos holding the per-document record lists. SaidasIntegracao writes Fornecedores
 * and Produtos first, then each segment's lists in a fixed order. The class inherits the log data
 * of DadosLogIntegracaoSyn and carries the integrated-entry count.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida
{
    public class Lancamento : DadosLogIntegracaoSyn, INumeroLancamentosIntegrados
    {
        public int NumeroLancamentosIntegrados { get; set; }
        public List<Pessoa> Fornecedores { get; set; }
        public List<Produto> Produtos { get; set; }
        public List<Segmentos> Segmentos { get; set; }
    }

    /// <summary>
    /// SaidasIntegracao.GerarDados calls ForEach directly on every list here except ImpostosIbsCbs,
    /// ImpostosRetidos and CentroCustos. Those other lists must therefore be non-null before it
    /// runs.
    /// </summary>
    public class Segmentos
    {
        public List<DocumentoFiscal> DocumentosFiscais { get; set; }
        public List<ImpostoCfop> ImpostosCfop { get; set; }
        public List<DetalhamentoProduto> DetalhamentosProdutos { get; set; }
        public List<ImpostoFederal> ImpostosFederais { get; set; }
        public List<DuplicataSegmento> DuplicatasAReceber { get; set; }
        public List<DuplicataParcelaSegmento> DuplicatasAReceberParcelas { get; set; }
        public List<ImpostoIbsCbs> ImpostosIbsCbs { get; set; }
        public List<ImpostoEstadual> ImpostosEstaduais { get; set; }
        public List<ImpostoRetidoSaida> ImpostosRetidos { get; set; }
        public List<CentroCusto> CentroCustos { get; set; }
    }
}
