/*
 * Bundles a list of PlanoContaContabil entities with a count of integrated entries. It inherits
 * the log data of DadosLogIntegracaoSyn and exposes the count through
 * INumeroLancamentosIntegrados.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.PlanoConta
{
    public class Lancamento : DadosLogIntegracaoSyn, INumeroLancamentosIntegrados
    {
        public int NumeroLancamentosIntegrados { get; set; }
        public List<PlanoContaContabil> Entidade{ get; set; }
    }
}
