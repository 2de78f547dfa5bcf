/*
 * Selects the branch's CTe freight documents that still need sending to Syn, or all of them when
 * reintegration is asked for, and builds one Lancamento batch from them. BuscarLancamentos finds
 * the documents and BuscarServico finds the service item set for the branch. BuscarDados stops
 * with null if either is missing. Otherwise it fills suppliers, the product and one segment per
 * document through separate lookup services. The batch then goes by reference through the
 * integration log generator before it is returned.
 */
using LinqKit;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Cte;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Cte;
using Mivorio.IntegracaoSyn.Entidades;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public class CteServico : ServicoBase<Mivorio.IntegracaoSyn.Integracoes.CteIntegracao, Lancamento>
    {
        /// <summary>
        /// Description and value pair kept from the constructor and handed unchanged to the log
        /// generator at the end of BuscarDados.
        /// </summary>
        private readonly (string desc, string valor) _tipoIntegracao;
        public CteServico(BancoContextoBase contexto, DadosErp dadosErp, int codigoFilial, (string desc, string valor) tipoIntegracao) : base(contexto, TipoServico.CTE, dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }

        /// <summary>
        /// Left-joins each CTe to the log rows of the freight table by code, cast to long? so it
        /// matches the nullable CodigoLancamento. A document with no log row keeps synLog null and
        /// stays in. A document with several matching log rows comes back once per row.
        /// </summary>
        private List<CTETransportesConhecimentoFrete> BuscarLancamentos(FiltrosIntegracao filtros)
        {
            var query = (
                from cte in _contexto.CTETransporteConhecimentoFrete.Where(GeradorFiltros(filtros))
                join synLog in _contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_TRANSPORTES_CONHECIMENTO_FRETE")
                on new
                {
                    CodigoIntegracao = (long?)cte.Codigo,
                } equals new
                {
                    CodigoIntegracao = synLog.CodigoLancamento,
                } into synLogJoin
                from x in synLogJoin.DefaultIfEmpty()
                select new
                {
                    cte,
                    synLog = x
                })
                .Where(x => filtros.ReintegrarLancamentos == true || x.synLog == null || x.synLog.IdIntegracaoSyn == null)
                .Where(x => x.cte.CodigoStatusCte != EStatusLancamento.Autorizada)
                .Select(x => x.cte);

            return query.ToList<CTETransportesConhecimentoFrete>();
        }

        /// <summary>
        /// Cross-joins the CTe settings with the materials and keeps the material whose code equals
        /// the service code of this branch's settings. It returns the first match, or null when the
        /// branch has none. Each call runs the query again.
        /// </summary>
        private Material BuscarServico()
        {
            var query = (
                from configuracoes in _contexto.ConfiguracoesCte
                from item in _contexto.Materiais
                where item.Codigo == configuracoes.CodigoServico
                select new
                {
                    configuracoes,
                    item
                })
                .Where(h => h.configuracoes.CodigoFilial == _codigoFilial)
                .Select(h => h.item);

            return query.FirstOrDefault();
        }

        /// <summary>
        /// Returns null when no document qualifies or the branch has no service item configured;
        /// otherwise one batch with one segment per document, in the order the query returned them.
        /// </summary>
        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var cTETransportesConhecimentoFrete = BuscarLancamentos(filtros);

            if (!cTETransportesConhecimentoFrete.Any())
            {
                return null;
            }

            if (BuscarServico() == null)
            {
                return null;
            }

            Lancamento lancamentos = new Lancamento()
            {
                NumeroLancamentosIntegrados = cTETransportesConhecimentoFrete.Count(),
                Fornecedores = new BuscaPessoasServico(_contexto).Buscar(cTETransportesConhecimentoFrete.Select(x => x.CodigoDestinatario).ToList<int>()),
                Produtos = new BuscaProdutosServico(_contexto).Buscar(new List<int> { BuscarServico().Codigo }, _entidadeFilial)
            };

            lancamentos.Segmentos = new List<Segmentos>();

            // Segments follow the query order. Every lookup is keyed by the document code, and the
            // item-detail and PIS/Cofins lookups also take the service item code.
            cTETransportesConhecimentoFrete.ForEach((CTETransportesConhecimentoFrete x) =>
            {
                lancamentos.Segmentos.Add(new Segmentos()
                {
                    DocumentosFiscais = new BuscarCteServico(_contexto).Buscar(x.Codigo, _entidadeFilial),
                    ImpostosCfop = new BuscarImpostosCfopServico(_contexto).Buscar(x.Codigo),
                    DetalhamentosProdutos = new BuscarDetalhamentoItensServico(_contexto).Buscar(x.Codigo, BuscarServico().Codigo),
                    ImpostosFederais = new BuscarImpostosPisConfinsServico(_contexto).Buscar(x.Codigo, BuscarServico().Codigo),
                    DuplicatasAReceber = new BuscarDuplicataAReceberServico(_contexto).Buscar(x.Codigo),
                    DuplicatasAReceberParcelas = new BuscarDuplicataAReceberParcelaServico(_contexto).Buscar(x.Codigo)
                });
            });

            // The batch is passed by ref, so the generator may replace it, and the method returns
            // whatever the variable holds afterwards.
            new GeracaoLogIntegracaoSynServico<Lancamento>(filtros, _tipoIntegracao).GerarLogIntegracaoSyn(ref lancamentos);
            return lancamentos;
        }
    }
}
