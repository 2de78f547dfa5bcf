/*
 * Groups one Cte batch: suppliers, products and Segmentos lists, plus NumeroLancamentosIntegrados
 * from INumeroLancamentosIntegrados. The GeracaoLogIntegracaoSyn log list is inherited from
 * DadosLogIntegracaoSyn.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Cte
{
    public class Lancamento : DadosLogIntegracaoSyn, INumeroLancamentosIntegrados
    {
        public int NumeroLancamentosIntegrados { get; set; }

        public List<Pessoa> Fornecedores { get; set; }

        public List<Produto> Produtos { get; set; }

        public List<Segmentos> Segmentos { get; set; }
    }
}
