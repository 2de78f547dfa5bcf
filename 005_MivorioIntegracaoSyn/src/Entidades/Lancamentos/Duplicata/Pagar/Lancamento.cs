/*
 * Bundles the DuplicataAPagar lines of one run with the integrated-entry count. Through
 * DadosLogIntegracaoSyn it also carries the list of integration log records.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Pagar
{
    public class Lancamento : DadosLogIntegracaoSyn, INumeroLancamentosIntegrados
    {
        public int NumeroLancamentosIntegrados { get; set; }

        public List<DuplicataAPagar> DuplicatasAPagar { get; set; }
    }
}
