/*
 * Gathers accounting entries for the integration. BuscarNotas reads the entries that match the
 * filters and the origins given to the constructor. BuscarDados groups them by CodigoLancamento
 * into one Segmentos each, holding a managerial document found from the group's parcel and the
 * accounting documents of every entry in the group. A log is then generated over the whole
 * Lancamento before it is returned. When nothing matches, null is returned and no log is written.
 */
using LinqKit;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Contabil;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Integracoes;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public partial class LancamentoContabilServico : ServicoBase<LancamentoContabilntegracao, Lancamento>
    {
        /// <summary>
        /// Origins an entry must have to be selected; the same list is also handed to
        /// BuscarDocumentoGerencialServico.
        /// </summary>
        private readonly List<OrigemContabilizacao> _origemContabil;

        public LancamentoContabilServico(BancoContextoBase contexto, DadosErp dadosErp, int codigoFilial, List<OrigemContabilizacao> origens) :
            base(contexto, TipoServico.LancamentoContabil, dadosErp, codigoFilial)
        {
            _origemContabil = origens;
        }

        private ExpressionStarter<LancamentoContabil> GeradorFiltros(FiltrosIntegracao filtros)
        {
            // The start date is inclusive and the end date exclusive, so an entry dated exactly on
            // DataEmissaoFinal is left out.
            ExpressionStarter<LancamentoContabil> filtroQuery = PredicateBuilder.New<LancamentoContabil>()
                .And(x => x.CodigoEmpresa == filtros.CodigoEmpresa)
                .And(x => x.CodigoFilial == filtros.CodigoFilial)
                .And(x => x.DataLancamento >= filtros.DataEmissaoInicial)
                .And(x => x.DataLancamento < filtros.DataEmissaoFinal);

            // The optional document-number bounds are inclusive and compare NumeroDocumento as
            // parsed to an integer.
            if (filtros.NumeroDocumentoInicial.HasValue)
                filtroQuery.And(x => int.Parse(x.NumeroDocumento) >= filtros.NumeroDocumentoInicial);

            if (filtros.NumeroDocumentoFinal.HasValue)
                filtroQuery.And(x => int.Parse(x.NumeroDocumento) <= filtros.NumeroDocumentoFinal);

            return filtroQuery;
        }

        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var busca = BuscarNotas(filtros);

            if (!busca.Any()) return null;

            // Groups the entries by CodigoLancamento in first-seen order, adding each code once;
            // entries with codes 5, 5, 7 give (5, two entries) and (7, one entry).
            var lancamentos = new List<(long, List<LancamentoContabil>)>();

            foreach (var item in busca)
                if (!lancamentos.Any(x => x.Item1 == item.CodigoLancamento))
                    lancamentos.Add((item.CodigoLancamento, busca.Where(x => x.CodigoLancamento == item.CodigoLancamento).ToList()));

            var segmentoReturn = new Lancamento
            {
                NumeroLancamentosIntegrados = lancamentos.Count,
                Segmentos = new List<Segmentos>()
            }; ;

            foreach (var lancamento in lancamentos)
            {
                // Takes the parcel from the group's first entry, which BuscarNotas' ordering makes
                // the one with the lowest Codigo; the other entries' NumeroParcela values are not
                // used.
                int parcela = busca.First(x => x.CodigoLancamento == lancamento.Item1).NumeroParcela;

                var segmento = new Segmentos
                {
                    LancamentoContabil = new List<DocumentoContabil>(),
                    LancamentoGerencial = new BuscarDocumentoGerencialServico(_contexto).Buscar(lancamento.Item1, parcela, _origemContabil)
                };

                lancamento.Item2.ForEach(y =>
                {
                    // A lookup service is built per entry with that entry's credit account, debit
                    // account and company, and its documents are appended to the segment.
                    segmento.LancamentoContabil.AddRange(new BuscarDocumentoContabilServico(_contexto, y.CodigoContaCredito, y.CodigoContaDebito, y.CodigoEmpresa).Buscar(y.Codigo, _entidadeFilial, y.Origem));
                });

                segmentoReturn.Segmentos.Add(segmento);
            }

           // The Lancamento is passed by ref, so the value returned is whatever the log service
           // leaves in the variable.
           new GeracaoLogIntegracaoSynServico<Lancamento>(filtros)
                .GerarLogIntegracaoSyn(ref segmentoReturn);

            return segmentoReturn;
        }

        /// <summary>
        /// The accounting entries of the filters whose origin is one of the service's origins, in
        /// entry order.
        /// </summary>
        private List<LancamentoContabil> BuscarNotas(FiltrosIntegracao filtros)
        {
            return _contexto.LancamentoContabil
                .Where(GeradorFiltros(filtros))
                .Where(x => _origemContabil.Contains(x.Origem))
                .OrderBy(x => x.CodigoLancamento)
                .ThenBy(x => x.Codigo)
                .ToList();
        }
}
}
