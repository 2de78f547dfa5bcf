/*
 * Base class that gives each derived Lancamento a settable list of GeracaoLogIntegracaoSyn
 * records.
 */
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn
{
    public class DadosLogIntegracaoSyn
    {
        public List<GeracaoLogIntegracaoSyn> GeracaoLogIntegracaoSyn { get; set; }
    }
}
