/*
 * Gathers the receivable bills of a company and branch that had a receipt in the requested period
 * and builds one Lancamento batch from their codes for the Syn integration. GeradorFiltros builds
 * the bill predicate and BuscarNotas applies it together with the receipt-date window and the
 * integration-log check. BuscarDados then fills the batch and runs the log generator on it by
 * reference.
 */
using System.Collections.Generic;
using LinqKit;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Duplicata.Receber;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Receber;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public partial class DuplicataAReceberServio : ServicoBase<Mivorio.IntegracaoSyn.Integracoes.DuplicataAreceberIntegracao, Lancamento>
    {
        private readonly (string desc, string valor) _tipoIntegracao;
        public DuplicataAReceberServio(BancoContextoBase contexto, DadosErp dadosErp, int codigoFilial, (string desc, string valor) tipoIntegracao) : base(contexto, TipoServico.Duplicata_A_Receber, dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }

        /// <summary>
        /// Company and branch always filter. A document-number bound is added only when it has a
        /// value, and it compares NumeroDocumento parsed as int, so initial 100 and final 200 keep
        /// the numbers 100 through 200.
        /// </summary>
        private ExpressionStarter<TituloReceber> GeradorFiltros(FiltrosIntegracao filtros)
        {
            ExpressionStarter<TituloReceber> predicate = PredicateBuilder.New<TituloReceber>();
            predicate = predicate.And(x => x.CodigoEmpresa == filtros.CodigoEmpresa);
            predicate = predicate.And(x => x.CodigoFilial == filtros.CodigoFilial);

            if (filtros.NumeroDocumentoInicial.HasValue == true)
            {
                predicate.And(x => int.Parse(x.NumeroDocumento) >= filtros.NumeroDocumentoInicial);
            }

            if (filtros.NumeroDocumentoFinal.HasValue == true)
            {
                predicate.And(x => int.Parse(x.NumeroDocumento) <= filtros.NumeroDocumentoFinal);
            }

            return predicate;
        }

        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var tituloReceber = BuscarNotas(filtros);

            // No qualifying bill means no batch, and the caller gets null.
            if (!tituloReceber.Any())
            {
                return null;
            }

            var entrada = new Lancamento
            {
                NumeroLancamentosIntegrados = tituloReceber.Count(),
                DuplicataAReceber = new BuscarDuplicataAReceberServico(_contexto).Buscar(tituloReceber.Select(x => x.Codigo).ToList<int>(), _entidadeFilial),
            };

            // By ref, so the generator may swap the batch before it is returned.
            new GeracaoLogIntegracaoSynServico<Lancamento>(filtros, _tipoIntegracao).GerarLogIntegracaoSyn(ref entrada);
            return entrada;
        }

        /// <summary>
        /// The receivable bills of the filters with a receipt in the period, once per receipt; a bill
        /// already integrated (its log row has the Syn id) is left out unless ReintegrarLancamentos is set.
        /// </summary>
        private List<TituloReceber> BuscarNotas(FiltrosIntegracao filtros)
        {
            return (from duplicatas in _contexto.ObterTabela<TituloReceber>().Where(GeradorFiltros(filtros))
                    join duplicataBaixa in _contexto.ObterTabela<TituloReceberBaixa>() on duplicatas.Codigo equals duplicataBaixa.CodigoLancamento
                    join synLogIntegracao in _contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_FINANCEIRO_TITULOS_ARECEBER")
                    on (long?)duplicatas.Codigo equals synLogIntegracao.CodigoLancamento into synLogJoin
                    from synLog in synLogJoin.DefaultIfEmpty()
                    where (filtros.ReintegrarLancamentos || synLog == null || !synLog.IdIntegracaoSyn.HasValue)
                          && duplicataBaixa.DataPagamento >= filtros.DataEmissaoInicial
                          && duplicataBaixa.DataPagamento < filtros.DataEmissaoFinal
                    select duplicatas)
                .ToList();
        }
}
}
