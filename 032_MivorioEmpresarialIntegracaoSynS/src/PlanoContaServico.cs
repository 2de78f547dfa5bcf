/*
 * Builds the chart-of-accounts integration payload for a company. BuscarDados loads every account
 * of the filters' company and returns null when there are none. Otherwise it records the count and
 * has a lookup service build the entity data from the account codes and the branch code. The
 * payload is then handed by reference to the integration log generator, which can replace it
 * before it is returned. Unlike entry invoices, accounts are not screened against earlier
 * integration logs.
 */
using System.Collections.Generic;
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Contabilidade.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.PlanoConta;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.PlanoConta;
using Mivorio.IntegracaoSyn.Integracoes;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public class PlanoContaServico : ServicoBase<PlanoContaIntegracao, Lancamento>
    {
        private readonly TipoIntegracaoSynPlanoConta _tipoIntegracaoPessoaFornecedor;
        private readonly (String codigo, String descricao) _tipoIntegracao;

        public PlanoContaServico(BancoContextoBase contexto, DadosErp dadosErp, Int32 codigoFilial, TipoIntegracaoSynPlanoConta tipoIntegracaoPessoaFornecedor, (String codigo, String descricao) tipoIntegracao) : base(contexto, TipoServico.PlanoConta, dadosErp, codigoFilial)
        {
            _tipoIntegracaoPessoaFornecedor = tipoIntegracaoPessoaFornecedor;
            _tipoIntegracao = tipoIntegracao;
        }

        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var planoContas = BuscarPlanoContas(filtros);
            // An empty chart yields null rather than an empty payload.
            if (!planoContas.Any()) return null;
            // The count is the number of accounts loaded, not the number of entities the lookup
            // returns.
            var lancamento = new Lancamento
            {
                NumeroLancamentosIntegrados = planoContas.Count,
                Entidade = new BuscarPlanoContaServico(_contexto).Buscar(planoContas.Select(x => x.CodigoConta).ToList(), filtros.CodigoFilial)

            };

            var logService = new GeracaoLogIntegracaoSynServico<Lancamento>(filtros, _tipoIntegracao);
            logService.GerarLogIntegracaoSyn(ref lancamento);
            return lancamento;
        }

        /// <summary>The chart of accounts of the filters' company.</summary>
        private List<PlanoConta> BuscarPlanoContas(FiltrosIntegracao filtros)
        {
            // Only the company code filters here; the branch code from the filters is used by the
            // lookup instead.
            return _contexto.PlanoContas.Where(x => x.CodigoEmpresa == filtros.CodigoEmpresa).ToList();
        }
}
}
