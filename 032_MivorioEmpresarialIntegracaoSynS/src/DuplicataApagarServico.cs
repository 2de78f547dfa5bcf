/*
 * Selects payable titles of one company and branch that have a payment record inside a date window
 * and have not yet been integrated, then packages them as a Lancamento. BuscarDados drives the
 * flow: BuscarNotas applies the predicate from GeradorFiltros along with the payment and log
 * joins. The matching codes then go to the duplicata search service with the branch entity. Last,
 * the log generator receives the assembled object by reference before it is returned.
 */
using LinqKit;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Integracoes;
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Pagar;
using BuscarDuplicataPagarPorImportarServico = Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Duplicata.Pagar.BuscarDuplicataAPagarServico;


namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public class DuplicataApagarServico : ServicoBase<DuplicataApagarIntegracao, Lancamento>
    {

        /// <summary>
        /// Description and source-object pair, passed unchanged to the log generator in
        /// BuscarDados.
        /// </summary>
        private readonly (string DescricaoTipoIntegracao, string ObjetoOrigemIntegracaoSyn) _tipoIntegracao;
        public DuplicataApagarServico(BancoContextoBase contexto,
                                      DadosErp dadosErp,
                                      int codigoFilial,
                                      (string DescricaoTipoIntegracao, string ObjetoOrigemIntegracaoSyn) tipoIntegracao)
            : base(contexto, TipoServico.IntegrarDuplicataApagar, dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }



        /// <summary>
        /// The inner join on payments yields one row per matching payment, so a title with two
        /// payments inside the window is returned twice. The left join on logs keeps titles with no
        /// log row, or whose log lacks IdIntegracaoSyn, unless ReintegrarLancamentos lets every
        /// title through. The window is start-inclusive and end-exclusive on DataPagamento.
        /// </summary>
        private List<TituloPagar> BuscarNotas(FiltrosIntegracao filtros)
        {

            return (from duplicatas in _contexto.TituloPagar.Where(GeradorFiltros(filtros))
                    join duplicataBaixa in _contexto.TituloPagarBaixa
                    on duplicatas.Codigo equals duplicataBaixa.CodigoLancamento
                    select new { duplicatas, duplicataBaixa }
                    into w
                    join synLogIntegracao in _contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_FINANCEIRO_TITULOS_APAGAR")
                    on (long)w.duplicatas.Codigo equals synLogIntegracao.CodigoLancamento
                    into synLogJoin
                    from synLog in synLogJoin.DefaultIfEmpty()
                    where (filtros.ReintegrarLancamentos || synLog == null || !synLog.IdIntegracaoSyn.HasValue)
                    && w.duplicataBaixa.DataPagamento >= filtros.DataEmissaoInicial &&
                       w.duplicataBaixa.DataPagamento < filtros.DataEmissaoFinal &&
                       w.duplicataBaixa != null
                    select w.duplicatas)
                    .ToList();
        }


        /// <summary>
        /// Company and branch always apply. Each document bound is added only when set, comparing
        /// NumeroDocumento parsed as int, so a range of 10 to 20 keeps documents 10 through 20.
        /// </summary>
        private ExpressionStarter<Ifiltros> GeradorFiltros(FiltrosIntegracao filtros)
        {
            var predicate = PredicateBuilder.New<Ifiltros>().And(x => x.CodigoEmpresa == filtros.CodigoEmpresa)
                                                            .And(x => x.CodigoFilial == filtros.CodigoFilial);

            if (filtros.NumeroDocumentoInicial.HasValue)
            {
                predicate = predicate.And(x => int.Parse(x.NumeroDocumento) >= filtros.NumeroDocumentoInicial);
            }

            if (filtros.NumeroDocumentoFinal.HasValue)
            {
                predicate = predicate.And(x => int.Parse(x.NumeroDocumento) <= filtros.NumeroDocumentoFinal);
            }

            return predicate;
        }

        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var notas = BuscarNotas(filtros);

            // Null tells the caller there is nothing to integrate.
            if (!notas.Any())
                return null;

            var lancamento = new Lancamento
            {
                NumeroLancamentosIntegrados = notas.Count,
                DuplicatasAPagar = new BuscarDuplicataPagarPorImportarServico(_contexto).Buscar(notas.Select(x => x.Codigo).ToList(), _entidadeFilial),
            };

            // Passed by ref, so the generator may alter or replace the instance before it is
            // returned.
            new GeracaoLogIntegracaoSynServico<Lancamento>(filtros, _tipoIntegracao)
                .GerarLogIntegracaoSyn(ref lancamento);

            return lancamento;
        }
    }
}
