/*
 * Gathers CF-e sales from the PDV tables and builds one NfceCfe Lancamento from them for the Syn
 * integration. BuscarDados calls BuscarLancamento to select the pending sales. It then loads the
 * referenced people and products once for the whole batch, and builds one Segmentos entry per sale
 * from lookups for that sale. Before it is returned, the result goes to log generation with the
 * integration type passed to the constructor.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NfceCfe;
using Mivorio.Empresarial.Utilitarios.Estatico;
using Mivorio.IntegracaoSyn.Integracoes;
using System;
using System.Linq;
using Segmentos = Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe.Segmentos;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public class CfeServico : ServicoBase<CfeIntegracao, Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe.Lancamento>
    {
        /// <summary>
        /// Code and description of the integration type; it is used only when the integration log
        /// is generated.
        /// </summary>
        private readonly (string Codigo, string Descricao) _tipoIntegracao;

        public CfeServico(BancoContextoBase contexto, Mivorio.IntegracaoSyn.Entidades.DadosErp dadosErp,
            int codigoFilial, (string Codigo, string Descricao) tipoIntegracao) : base(contexto, TipoServico.Cfe,
            dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }

        /// <summary>
        /// Returns each PDV sale at most once, even when it has several TBL_PDV log rows.
        /// </summary>
        private System.Collections.Generic.List<LancamentoPdv> BuscarLancamento(FiltrosIntegracao filtros)
        {
            return _contexto.LancamentoPdv
                .Where(GeradorFiltros(filtros))
                .Join(_contexto.ImpressorasFiscais, pdv => pdv.CodigoImpressora,
                    impressoraFiscal => impressoraFiscal.Codigo,
                    (pdv, impressoraFiscal) => new {pdv, impressoraFiscal})
                .GroupJoin(_contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_PDV"),
                    x => (long?) x.pdv.CodigoPdv, synLog => synLog.CodigoLancamento, (x, synLogJoin) => new {x, synLogJoin})
                .SelectMany(x => x.synLogJoin.DefaultIfEmpty(), (x, synLog) => new {x, synLog})
                .Where(x => filtros.ReintegrarLancamentos || x.synLog == null || !x.synLog.IdIntegracaoSyn.HasValue)
                .Where(x => x.x.x.impressoraFiscal.SatCfe && (x.x.x.pdv.CodigoStatus == 2 || x.x.x.pdv.CodigoStatus == 4))
                .Select(x => x.x.x.pdv)
                .ToList()
                .GroupBy(pdv => pdv.CodigoPdv)
                .Select(grupo => grupo.First())
                .ToList();
        }

        protected override Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe.Lancamento BuscarDados(
            FiltrosIntegracao filtros)
        {
            var lancamentosPdv = BuscarLancamento(filtros);
            // When nothing is pending, null is returned and no log is generated.
            if (!lancamentosPdv.Any()) return null;
            var lancamentos = new Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe.Lancamento()
            {
                NumeroLancamentosIntegrados = lancamentosPdv.Count,
                Fornecedores =
                    new BuscaPessoasServico(_contexto).Buscar(lancamentosPdv.Select(x => Convert.ToInt32(x.CodigoCliente))
                        .ToList()),
                Produtos = new BuscaProdutosServico(_contexto).Buscar(BuscarProdutos(lancamentosPdv
                    .Select(x => Convert.ToInt32(x.CodigoPdv)).ToList()).Select(x => x.Codigo).ToList(),
                    _entidadeFilial)
            };
            lancamentos.Segmentos = new System.Collections.Generic.List<Segmentos>();
            // Each segment runs six separate lookups keyed by CodigoPdv, so the query count grows
            // with the number of sales.
            lancamentosPdv.ForEach(x => lancamentos.Segmentos.Add(new Segmentos()
            {
                CabecalhoDocumentoFiscal =
                    new BuscarCabecalhoDocumentoFiscal(_contexto).Buscar(x.CodigoPdv, _entidadeFilial),
                ImpostoCfop = new BuscarImpostoCfopServico(_contexto).Buscar(x.CodigoPdv),
                DetalhamentoDocumentoFiscal = new BuscarDetalhamentoDocumentoFiscal(_contexto).Buscar(x.CodigoPdv),
                ImpostoFederal = new BuscarImpostoFederalServico(_contexto).Buscar(x.CodigoPdv),
                DuplicatasReceber = new BuscarDuplicataAReceberServico(_contexto).Buscar(x.CodigoPdv),
                ParcelasDuplicatasReceber = new BuscarDuplicataAReceberParcelaServico(_contexto).Buscar(x.CodigoPdv),
            }));

            // lancamentos is passed by ref, so this call may replace the object that is returned.
            new GeracaoLogIntegracaoSynServico<Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe.Lancamento>(filtros, _tipoIntegracao).GerarLogIntegracaoSyn(ref lancamentos);
            return lancamentos;
        }

        /// <summary>The items sold in the given sales.</summary>
        private System.Collections.Generic.List<Material> BuscarProdutos(System.Collections.Generic.List<int> codigosPdv) =>
            (from item in _contexto.LancamentoPdvItens
             join material in _contexto.Materiais on item.CodigoMaterial equals material.Codigo
             where codigosPdv.Contains(item.CodigoPdv)
             select material).Distinct().ToList();
}
}
