/*
 * Bundles the DuplicataAReceber lines of one run with the integrated-entry count. It also carries
 * the integration log list inherited from DadosLogIntegracaoSyn.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Receber
{
    public class Lancamento : DadosLogIntegracaoSyn, INumeroLancamentosIntegrados
    {   
        public int NumeroLancamentosIntegrados { get; set; }

        public List<DuplicataAReceber> DuplicataAReceber { get; set; }

    }
}
