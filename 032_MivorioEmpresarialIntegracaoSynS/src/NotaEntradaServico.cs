/*
 * Collects purchase invoices that are due for accounting integration and assembles them into one
 * Lancamento entry payload. BuscarDados first selects the qualifying invoices through BuscarNotas.
 * It then fills suppliers and products once for the whole batch and adds one Segmentos per
 * invoice, each built by separate lookup services from the invoice and its integrable items. The
 * finished payload is handed by reference to the integration log generator before being returned,
 * and a batch with no qualifying invoices yields null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Extensoes;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.Entities.Contabilidade.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada.RateioDepartamental;
using Mivorio.IntegracaoSyn.Integracoes;
using Mivorio.IntegracaoSyn.Servicos;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    /// <summary>
    /// Entry-invoice integration service whose result type is the entry Lancamento built in
    /// BuscarDados.
    /// </summary>
    public class NotaEntradaServico : ServicoBase<EntradasIntegracao, Lancamento>
    {
        /// <summary>
        /// Code and description pair handed to the log generator for this integration.
        /// </summary>
        private readonly (String codigo, String descricao) _tipoIntegracao;

        public NotaEntradaServico(BancoContextoBase contexto, DadosErp dadosErp, Int32 codigoFilial, (String codigo, String descricao) tipoIntegracao) : base(contexto, TipoServico.Entrada, dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }

        /// <summary>
        /// Returns each qualifying invoice once: it matches the base filters, is not cancelled, and
        /// has not yet been integrated unless reintegration is requested.
        /// </summary>
        private List<NotaCompra> BuscarNotas(FiltrosIntegracao filtros)
        {
            // The inner joins drop invoices with no items or whose items have no matching nature.
            // The left join to logs of the purchase-invoice origin table keeps an invoice when it
            // has no log or a log without a Syn id, unless ReintegrarLancamentos lets everything
            // through. Rows multiply per item and per log, so an invoice with two integrable items
            // and one log gives two rows, which Distinct collapses to one.
            return _contexto.NotasCompras
                .Where(GeradorFiltros(filtros))
                .Join(_contexto.NotaCompraItens, notaCompra => notaCompra.Codigo, itens => itens.CodigoEntrada, (notaCompra, itens) => new
                {
                    notaCompra,
                    itens
                })
                .Join(_contexto.NaturezasMateriais, x => x.itens.CodigoCme, naturezas => naturezas.Codigo, (x, naturezas) => new
                {
                    x, x.notaCompra,
                    naturezas
                })
                .GroupJoin(_contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_COMPRAS_NOTAFISCAL_ENTRADA"),
                    x => (Int64?)x.x.notaCompra.Codigo,
                    synLogIntegracao => synLogIntegracao.CodigoLancamento,
                    (x, synLogJoin) => new
                    {
                        x,
                        synLogJoin
                    })
                .SelectMany(x => x.synLogJoin.DefaultIfEmpty(), (x, synLog) => new { x, synLog })
                .Where(x => filtros.ReintegrarLancamentos || x.synLog == null || !x.synLog.IdIntegracaoSyn.HasValue)
                .Where(x => x.x.x.notaCompra.Status != EStatusLancamento.Cancelado)
                .Where(x => x.x.x.naturezas.IntegrarContabilidade)
                .Select(x => x.x.x.notaCompra).Distinct()
                .ToList();
        }

        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var notas = BuscarNotas(filtros);
            // Callers get null rather than an empty payload when nothing qualifies.
            if (!notas.Any()) return null;
            // Products come from every item of the selected invoices, whatever the item's nature,
            // while the segments below use only integrable items.
            var lancamento = new Lancamento
            {
                NumeroLancamentosIntegrados = notas.Count,
                Fornecedores = new BuscaPessoasServico(_contexto).Buscar(notas.Select(x => x.CodigoEntidade).ToList()),
                Produtos = new BuscaProdutosServico(_contexto).Buscar(BuscarProdutos(notas.Select(x => x.Codigo).ToList()).Select(x => x.Codigo).ToList(), _entidadeFilial)
            };

            lancamento.Segmentos = new List<Segmentos>();
            foreach (var nota in notas)
            {

                // Items are reloaded for each invoice with their nature loaded, keeping only those
                // whose nature has IntegrarContabilidade set; this list feeds the item-based
                // lookups.
                var itensCom = _contexto.BuscarTodosRegistros<NotaCompraItens>(x => x.CodigoEntrada == nota.Codigo)
                    .LoadWith(x => x.NaturezaMaterial)
                    .Where(x => x.NaturezaMaterial.IntegrarContabilidade)
                    .ToList();

                // Adds one segment per invoice, in the order BuscarNotas returned them. The
                // payable, parcel, state, retained and IBS/CBS lookups take only the invoice code,
                // and the IBS/CBS lookup also takes the company code.
                lancamento.Segmentos.Add(new Segmentos()
                {
                    DocumentosFiscais = new BuscarNotasEntradaServico(_contexto).Buscar(nota.Codigo, _entidadeFilial, itensCom),
                    ImpostosCfop = new BuscarImpostosCfopServico(_contexto).Buscar(nota, itensCom),
                    DetalhamentosProdutos = new BuscarDetalhamentoItensServico(_contexto).Buscar(nota, itensCom),
                    ImpostosFederais = new BuscarItensServico(_contexto).Buscar(nota, itensCom),
                    DuplicatasAPagar = new BuscarDuplicataApagarServico(_contexto).Buscar(nota.Codigo),
                    DuplicatasAPagarParcelas = new BuscarDuplicataApagarParcelaServico(_contexto).Buscar(nota.Codigo),
                    ImpostosIbsCbs = new BuscarImpostosIbsCbsNotaEntradaServico(_contexto).Buscar(nota.Codigo, filtros.CodigoEmpresa),
                    ImpostosEstaduais = new BuscarImpostosEstaduaisServico(_contexto).Buscar(nota.Codigo),
                    ImpostosRetidos = new BuscarImpostosRetidosServico(_contexto).Buscar(nota.Codigo)
                });
            }

            // The payload is passed by ref, so the value returned is whatever the log generator
            // leaves in lancamento.
            var logService = new GeracaoLogIntegracaoSynServico<Lancamento>(filtros, _tipoIntegracao);
            logService.GerarLogIntegracaoSyn(ref lancamento);

            return lancamento;
        }

        /// <summary>The items of the given invoices.</summary>
        private List<Material> BuscarProdutos(List<int> codigosNotas) =>
            (from item in _contexto.NotaCompraItens
             join material in _contexto.Materiais on item.CodigoMaterial equals material.Codigo
             where codigosNotas.Contains(item.CodigoEntrada)
             select material).Distinct().ToList();
}
}
