/*
 * Groups supplier, segment and product lists with the NumeroLancamentosIntegrados count that
 * INumeroLancamentosIntegrados requires, on top of what DadosLogIntegracaoSyn supplies. The lists
 * stay null until assigned.
 */
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System.Collections.Generic;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base.Interface;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe
{
    public class Lancamento : DadosLogIntegracaoSyn, INumeroLancamentosIntegrados
    {
        public List<Pessoa> Fornecedores { get; set; }

        public List<Segmentos> Segmentos { get; set; }

        public List<Produto> Produtos { get; set; }

        public int NumeroLancamentosIntegrados { get; set; }
    }
}
