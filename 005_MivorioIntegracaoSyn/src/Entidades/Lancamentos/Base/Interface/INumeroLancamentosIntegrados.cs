/*
 * Lets implementing types in this assembly expose NumeroLancamentosIntegrados, a settable integer
 * count.
 */
using Mivorio.Empresarial.Entities;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface
{
    internal interface INumeroLancamentosIntegrados
    {
        int NumeroLancamentosIntegrados { get; set; }
    }
}
