/*
 * Gathers the point-of-sale sales still to send, together with their customers, products and
 * per-sale fiscal data, into one Lancamento. BuscarLancamento picks the eligible sales.
 * BuscarDados builds the aggregate from them. It calls one search service per section and then has
 * a log service process the result. The integration type tuple passed to the constructor is handed
 * to that log service.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Pdv;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;
using Mivorio.IntegracaoSyn.Integracoes;
using EntidadePdv = Mivorio.IntegracaoSyn.Entidades.DadosErp;
using TipoServico = Mivorio.Empresarial.BD.Enumeradores.TipoServico;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos;

public partial class PdvServico : ServicoBase<LancamentoFiscalIntegracao, Lancamento>
{
    /// <summary>
    /// Stored only to be passed to GeracaoLogIntegracaoSynServico.
    /// </summary>
    private readonly (string codigoTipo, string descricaoTipo) _tipoIntegracao;

    public PdvServico(BancoContextoBase contexto, EntidadePdv dadosErp, int codigoFilial, (string codigoTipo, string descricaoTipo) tipoIntegracao) 
        : base(contexto, TipoServico.Pdv, dadosErp, codigoFilial)
    {
        _tipoIntegracao = tipoIntegracao;
    }

    /// <summary>
    /// Sales are inner-joined to their printer and left-joined to TBL_PDV log rows. A sale passes
    /// if reintegration is requested or a log row is missing or lacks IdIntegracaoSyn. The printer
    /// must be NFC-e and not SAT, and the status must be 2 or 4. A sale with several logs yields
    /// several rows, so the in-memory GroupBy keeps one per CodigoPdv.
    /// </summary>
    private List<LancamentoPdv> BuscarLancamento(FiltrosIntegracao filtros)
    {
        return _contexto.LancamentoPdv
            .Where(GeradorFiltros(filtros))
                .Join(_contexto.ImpressorasFiscais, pdv => pdv.CodigoImpressora, impressoraFiscal => impressoraFiscal.Codigo, (pdv, impressoraFiscal) => new { pdv, impressoraFiscal })
                .GroupJoin(_contexto.LogsIntegracoesSyn
                        .Where(log => log.DescricaoOrigemTabela == "TBL_PDV"),
                        x => (long?)x.pdv.CodigoPdv,
                        synLog => synLog.CodigoLancamento,
                        (x, synLogJoin) => new { x, synLogJoin })
                .SelectMany(x => x.synLogJoin.DefaultIfEmpty(), (x, synLog) => new { x, synLog })
                .Where(x => filtros.ReintegrarLancamentos ||
                            x.synLog == null ||
                            !x.synLog.IdIntegracaoSyn.HasValue)
                .Where(x => x.x.x.impressoraFiscal.Nfce &&
                            !x.x.x.impressoraFiscal.SatCfe &&
                            (x.x.x.pdv.CodigoStatus == 2 ||
                             x.x.x.pdv.CodigoStatus == 4))
                .Select(x => x.x.x.pdv).ToList()
                .GroupBy(pdv => pdv.CodigoPdv).Select(g => g.First()).ToList();
    }

    /// <summary>
    /// Returns null when no sale qualifies, so callers must handle a null result.
    /// </summary>
    protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
    {
        // The count of integrated receipts is the list size.
        var lancamentos = BuscarLancamento(filtros);

        // Stops here so that no search service or log step runs for an empty batch.
        if (!lancamentos.Any()) return null;

        // Customers come from CodigoCliente and products from the items of all selected sales,
        // fetched once for the whole batch. A missing customer or product row is simply not
        // listed.
        var dadosIntegracao = new Lancamento
        {
            NumeroLancamentosIntegrados = lancamentos.Count,
            Fornecedores = new BuscaPessoasServico(_contexto).Buscar(lancamentos.Select(x => Convert.ToInt32(x.CodigoCliente)).ToList()),
            Produtos = new BuscaProdutosServico(_contexto).Buscar(BuscarProdutos(lancamentos.Select(x => Convert.ToInt32(x.CodigoPdv)).ToList()).Select(x => x.Codigo).ToList(), _entidadeFilial),
        };

        // The list must exist before the loop adds to it; it ends with one segment per sale, in
        // list order.
        dadosIntegracao.Segmentos = new List<Segmentos>();

        // Each sale triggers seven separate service queries, so a batch of N sales makes 7N such
        // calls.
        lancamentos.ForEach(x =>
            dadosIntegracao.Segmentos.Add(
            new Segmentos()
            {
                LancamentoCabecalhoCupom = new BuscarImpostoServico(_contexto)
                                                 .Buscar(x.CodigoPdv, _entidadeFilial),

                ReducaoZ = new BuscarReducaoZServico(_contexto)
                                 .Buscar(x.CodigoPdv, _entidadeFilial),

                TotalizadoresICms = new BuscarTotalizadoresServico(_contexto)
                                          .Buscar(x.CodigoPdv),

                ImpressoraFiscal = new BuscarImpressoraFiscalServico(_contexto)
                                         .Buscar(x.CodigoImpressora, _entidadeFilial),

                ImpostosCfop = new BuscarImpostoCfopServico(_contexto)
                                     .Buscar(x.CodigoPdv),

                DetalhamentoCupom = new BuscarDetalhamentoProdutoServico(_contexto)
                                     .Buscar(x.CodigoPdv),

                ImpostosFederais = new BuscarImpostoFederalServico(_contexto)
                                        .Buscar(x.CodigoPdv),
            }));

        // Runs last, on the fully built aggregate, which is passed by ref so the log service may
        // change or replace it before it is returned.
        new GeracaoLogIntegracaoSynServico<Lancamento>(filtros, _tipoIntegracao)
            .GerarLogIntegracaoSyn(ref dadosIntegracao);

        return dadosIntegracao;
    }

    /// <summary>The items sold in the given sales.</summary>
    private List<Material> BuscarProdutos(List<int> codigosPdv) =>
        (from item in _contexto.LancamentoPdvItens
         join material in _contexto.Materiais on item.CodigoMaterial equals material.Codigo
         where codigosPdv.Contains(item.CodigoPdv)
         select material).Distinct().ToList();
}
