/*
 * Groups one integration run: the count of integrated postings exposed for
 * INumeroLancamentosIntegrados and a list of Segmentos, on top of the log data inherited from
 * DadosLogIntegracaoSyn.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil
{
    public class Lancamento : DadosLogIntegracaoSyn, INumeroLancamentosIntegrados
    {
        public int NumeroLancamentosIntegrados { get; set; }

        public List<Segmentos> Segmentos{ get; set; }
    }
}
