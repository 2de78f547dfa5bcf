/*
 * Builds one Syn integration posting from issued "other notes" matched by the filters. BuscarDados
 * selects the notes and gathers their parties and products in bulk. It then adds one segment per
 * note, built from that note's items whose material nature is flagged for accounting. Finally it
 * hands the finished posting to the integration log service.
 */
using LinqKit;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNota.Saida;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida;
using Mivorio.IntegracaoSyn.Integracoes;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public partial class OutrasNotasSaidaServico : ServicoBase<SaidasIntegracao, Lancamento>
    {
        /// <summary>
        /// The integration type pair given at construction, passed unchanged to the log service in
        /// BuscarDados.
        /// </summary>
        private readonly (string TipoIntegracao, string TipoLancamentoIntegracao) _tipoIntegracao;

        public OutrasNotasSaidaServico(BancoContextoBase contexto, DadosErp dadosErp, int codigoFilial,
            (string TipoIntegracao, string TipoLancamentoIntegracao) tipoIntegracao)
            : base(contexto, TipoServico.OutrasNotasEmitidas, dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }

        /// <summary>
        /// Keeps notes with no TBL_NOTAS_EMITIDAS log row, or whose row has no IdIntegracaoSyn,
        /// unless ReintegrarLancamentos is set. Notes must also be of a document type with
        /// operation code 2 and must not be cancelled.
        /// </summary>
        private List<OutrasNotasEmitidas> BuscarNotas(FiltrosIntegracao filtros) => (
                from outrasNotas in _contexto.OutrasNotas.Where(GeradorFiltros(filtros))
                join tipoDocumento in _contexto.TiposDocumento on outrasNotas.CodigoTipoDocumento equals tipoDocumento.Codigo
                join synLog in _contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_NOTAS_EMITIDAS")
                    on (long?)outrasNotas.Codigo equals synLog.CodigoLancamento into lj
                from synLogIntegracaoLeft in lj.DefaultIfEmpty()
                where filtros.ReintegrarLancamentos ||
                      synLogIntegracaoLeft == null ||
                      !synLogIntegracaoLeft.IdIntegracaoSyn.HasValue
                where tipoDocumento.CodigoOperacao == 2 && outrasNotas.Status != EStatusLancamento.Cancelado
                select outrasNotas).ToList();

        /// <summary>
        /// The inner join drops items whose CodigoCme has no matching nature, as well as items
        /// whose nature has IntegrarContabilidade off. Each kept item gets its nature attached.
        /// </summary>
        private List<OutrasNotasItens> BuscarProdutosValidos(int codigo) => (
                from item in _contexto.OutrasNotasItens
                join natureza in _contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                where item.CodigoNota == codigo && natureza.IntegrarContabilidade
                select GerarProdutosValidos(item, natureza)).ToList();

        /// <summary>
        /// Sets the navigation on the tracked item instance itself and returns that same instance,
        /// so the per-note services receive items with NaturezaMaterial already filled.
        /// </summary>
        private OutrasNotasItens GerarProdutosValidos(OutrasNotasItens item, NaturezaMaterial natureza)
        {
            item.NaturezaMaterial = natureza;
            return item;
        }

        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var notas = BuscarNotas(filtros);

            // With no qualifying notes, null is returned and no log is generated.
            if (!notas.Any())
                return null;

            // Parties and products are fetched once for the whole batch. Products come from every
            // item of every note, with no nature filter, unlike the per-note segments.
            var lancamento = new Lancamento
            {
                NumeroLancamentosIntegrados = notas.Count,
                Fornecedores = new BuscaPessoasServico(_contexto).Buscar(notas.Select(x => x.CodigoEntidade).ToList()),
                Produtos =
                    new BuscaProdutosServico(_contexto)
                        .Buscar(BuscarProdutos(notas.Select(x => x.Codigo).ToList()).Select(x => x.Codigo).ToList(),
                            _entidadeFilial)
            };

            lancamento.Segmentos = new List<Segmentos>();

            // Each note runs its own item query plus one query per segment service. For example,
            // 10 notes give 10 item queries before the services run.
            foreach (OutrasNotasEmitidas nota in notas)
            {
                // The same filtered item list feeds the document, CFOP tax, item detail and
                // PIS/COFINS services. The other services look up data by note code only.
                var produtosValidos = BuscarProdutosValidos(nota.Codigo).ToList();
                lancamento.Segmentos.Add(new Segmentos
                {
                    DocumentosFiscais = new BuscarNotaSaidaServico(_contexto).Buscar(nota, _entidadeFilial,
                        produtosValidos),
                    ImpostosCfop = new BuscarImpostosCfopServico(_contexto).Buscar(nota, produtosValidos, false),
                    DetalhamentosProdutos =
                        new BuscarDetalhamentoItensServico(_contexto).Buscar(nota, produtosValidos),
                    ImpostosFederais = new BuscarImpostosPisCofinsServico(_contexto).Buscar(nota, produtosValidos),
                    DuplicatasAReceber = new BuscarDuplicataApagarServico(_contexto).Buscar(nota.Codigo),
                    DuplicatasAReceberParcelas =
                        new BuscarDuplicataApagarParcelaServico(_contexto).Buscar(nota.Codigo),
                    ImpostosIbsCbs = new BuscarImpostosIbsCbsOutrasNotasServico(_contexto).Buscar(nota.Codigo,
                        filtros.CodigoEmpresa),
                    ImpostosEstaduais = new BuscarImpostosEstaduaisServico(_contexto).Buscar(nota.Codigo),
                    CentroCustos = new BuscarCentroCustoServico(_contexto).Buscar(nota.Codigo)
                });
            }

            // Logging happens only after every segment is built, so it sees the complete posting.
            var servicoLog = new GeracaoLogIntegracaoSynServico<Lancamento>(filtros, _tipoIntegracao);
            // Passed by ref, so the log service may change or replace the instance that is
            // returned.
            servicoLog.GerarLogIntegracaoSyn(ref lancamento);

            return lancamento;
        }

        /// <summary>The items of the given notes.</summary>
        private List<Material> BuscarProdutos(List<int> codigosNotas) =>
            (from item in _contexto.OutrasNotasItens
             join material in _contexto.Materiais on item.CodigoProduto equals material.Codigo
             where codigosNotas.Contains(item.CodigoNota)
             select material).Distinct().ToList();
}
}
