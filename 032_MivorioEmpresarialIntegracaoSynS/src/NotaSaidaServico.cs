/*
 * Builds one outgoing-invoice accounting batch for integration. It selects the notes matching the
 * filters, loads their items and services whose material nature is flagged for accounting, and
 * returns null when either set is empty. Otherwise it assembles a single Saida.Lancamento carrying
 * entities, products and one segment per note. It then hands that batch to the integration-log
 * generator before returning it.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using System.Collections.Generic;
using System.Linq;
using Saida = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida;
using Integracoes = Mivorio.IntegracaoSyn.Integracoes;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public class NotaSaidaServico : ServicoBase<Integracoes.SaidasIntegracao, Saida.Lancamento>
    {
        /// <summary>
        /// Stored only to be passed on to the log generator at the end of BuscarDados.
        /// </summary>
        private readonly (string C, string IntegracaoDados) _tipoIntegracao;

        public NotaSaidaServico(BancoContextoBase contexto, Mivorio.IntegracaoSyn.Entidades.DadosErp dadosErp, int codigoFilial, (string C, string IntegracaoDados) tipoIntegracao) : base(contexto, TipoServico.NotaSaida, dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }
        private List<NotaFiscal> BuscarNotas(FiltrosIntegracao filtros)
        {
            // A note can match several log rows, so the left join can repeat it; Distinct
            // collapses those repeats. Unless ReintegrarLancamentos is set, a note is kept only
            // when it has no log row or a log row without IdIntegracaoSyn. Cancelled notes are
            // always excluded.
            return (from notaVenda in _contexto.NotasSaida.Where(GeradorFiltros(filtros))
                    join synLog in _contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_NOTAS_FATURAMENTO") on (long?)notaVenda.Codigo equals synLog.CodigoLancamento into synLogJoin
                    from synLog in synLogJoin.DefaultIfEmpty()
                    where filtros.ReintegrarLancamentos || synLog == null || !synLog.IdIntegracaoSyn.HasValue
                    where !(notaVenda.Status == EStatusLancamento.Cancelado)
                    select notaVenda)
                   .Distinct()
                   .ToList();
        }

        private List<NotaFiscalItens> BuscarItensValidos(List<int> codigosLancamentos)
        {
            // LoadWith fetches NaturezaMaterial with each item, so the IntegrarContabilidade
            // filter can read it.
            return _contexto
               .BuscarTodosRegistros<NotaFiscalItens>(x => codigosLancamentos.Contains(x.CodigoLancamento))
               .LoadWith(x => x.NaturezaMaterial)
               .Where(x => x.NaturezaMaterial.IntegrarContabilidade)
               .ToList();
        }

        private List<NotaFiscalServico> BuscarServicosValidos(List<int> codigosLancamentos)
        {
            return _contexto
                .BuscarTodosRegistros<NotaFiscalServico>(x => codigosLancamentos.Contains(x.CodigoLancamento))
                .LoadWith(x => x.NaturezaMaterial)
                .Where(x => x.NaturezaMaterial.IntegrarContabilidade)
                .ToList();
        }

        protected override Saida.Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var notasVendas = BuscarNotas(filtros);

            // A null result means there is nothing to integrate.
            if (!notasVendas.Any()) return null;

            var itensValidos = BuscarItensValidos(notasVendas.Select(x => x.Codigo).ToList());
            var servicosValidos = BuscarServicosValidos(notasVendas.Select(x => x.Codigo).ToList());

            // Notes may exist yet carry no accountable items or services; that also yields null.
            if (itensValidos.Count == 0 && servicosValidos.Count == 0) return null;

            // Material and service codes go into one list for the single product lookup. For
            // example, items with materials 10 and 10 plus a service 20 give [10, 20].
            var codigosMateriais = itensValidos.Select(x => x.CodigoMaterial).Concat(servicosValidos.Select(x => x.CodigoServico)).Distinct().ToList();

            var dadosLanctoContab = new Saida.Lancamento
            {
                NumeroLancamentosIntegrados = notasVendas.Count,
                Fornecedores = new BuscaPessoasServico(_contexto).Buscar(notasVendas.Select(x => x.CodigoEntidade).ToList()),
                Produtos = new BuscaProdutosServico(_contexto).Buscar(codigosMateriais, _entidadeFilial)
            };

            dadosLanctoContab.Segmentos = new List<Saida.Segmentos>();

            // Each note gets a segment even when its filtered item and service lists are empty.
            // Those lists are passed to the per-section builders so only accountable lines are
            // used.
            foreach (var nota in notasVendas)
            {
                var itensNota = itensValidos.Where(x => x.CodigoLancamento == nota.Codigo).ToList();
                var servicosNota = servicosValidos.Where(x => x.CodigoLancamento == nota.Codigo).ToList();

                dadosLanctoContab.Segmentos.Add(new Saida.Segmentos
                {
                    DocumentosFiscais = new BuscarNotasSaidaServico(_contexto).Buscar(nota.Codigo, _entidadeFilial, itensNota, servicosNota),
                    ImpostosCfop = new BuscarImpostosCfopServico(_contexto).Buscar(nota, itensNota, servicosNota),
                    DetalhamentosProdutos = new BuscarDetalhamentoItensServico(_contexto).Buscar(nota, itensNota, servicosNota),
                    ImpostosFederais = new BuscarImpostosPisConfinsServico(_contexto).Buscar(nota, itensNota, servicosNota),
                    DuplicatasAReceber = new BuscarDuplicataAReceberServico(_contexto).Buscar(nota.Codigo),
                    DuplicatasAReceberParcelas = new BuscarDuplicataAReceberParcelaServico(_contexto).Buscar(nota.Codigo),
                    ImpostosIbsCbs = new BuscarImpostosIbsCbsNotaSaidaServico(_contexto).Buscar(nota.Codigo, filtros.CodigoEmpresa),
                    ImpostosEstaduais = new BuscarImpostosEstaduaisServico(_contexto).Buscar(nota.Codigo),
                    ImpostosRetidos = new BuscarImpostosRetidosServico(_contexto).Buscar(nota.Codigo)
                });
            }

            // The batch is passed by ref, so the generator may replace the instance that is
            // returned.
            new GeracaoLogIntegracaoSynServico<Saida.Lancamento>(filtros, _tipoIntegracao)
                .GerarLogIntegracaoSyn(ref dadosLanctoContab);

            return dadosLanctoContab;
        }
    }
}
