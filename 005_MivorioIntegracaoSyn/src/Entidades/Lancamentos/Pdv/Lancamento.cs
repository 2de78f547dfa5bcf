/*
 * Defines the PDV result types. Lancamento holds supplier, segment and product lists plus the
 * integrated count required by INumeroLancamentosIntegrados. Each Segmentos groups the line
 * objects by kind: cupom headers, Reducao Z lines, ICMS totals, printers, CFOP taxes, item lines
 * and federal taxes.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System.Collections.Generic;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv
{
    public class Lancamento : DadosLogIntegracaoSyn, INumeroLancamentosIntegrados
    {
        public List<Pessoa> Fornecedores { get; set; }

        public List<Segmentos> Segmentos { get; set; }

        public List<Produto> Produtos { get; set; }

        public int NumeroLancamentosIntegrados { get; set; }
    }

    /// <summary>
    /// No constructor initializes these lists, so each stays null until assigned.
    /// </summary>
    public class Segmentos
    {
        public List<CabecalhoCupom> LancamentoCabecalhoCupom { get; set; }

        public List<ReducaoZ> ReducaoZ { get; set; }

        public List<ImpostoIcms> TotalizadoresICms { get; set; }

        public List<ImpressoraFiscal> ImpressoraFiscal { get; set; }

        public List<ImpostoCfop> ImpostosCfop { get; set; }

        public List<DetalhamentoCupom> DetalhamentoCupom { get; set; }

        public List<ImpostoFederal> ImpostosFederais { get; set; }
    }
}
