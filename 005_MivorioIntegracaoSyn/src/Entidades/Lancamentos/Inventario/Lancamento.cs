/*
 * Groups the products and Inventario lines of one run with the integrated-entry count. Unlike the
 * other Lancamento types, it does not derive from DadosLogIntegracaoSyn, so it has no log list.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Inventario
{
    public class Lancamento : INumeroLancamentosIntegrados
    {
        public int NumeroLancamentosIntegrados { get; set; }

        public List<Produto> Produtos { get; set; }

        public List<Inventario> Inventario { get; set; }
    }
}
