/*
 * Builds the NFC-e payload for the integration from point-of-sale sales. BuscarLancamento selects
 * the filial's finalized or cancelled sales made on printers flagged Nfce, skipping sales already
 * integrated unless reintegration is requested. BuscarDados then adds customer and product data
 * and one Segmentos per sale, each filled by separate lookup services keyed on CodigoPdv. It runs
 * the log service with the integration type given to the constructor and returns null when no sale
 * qualifies.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.BD.Tabelas.Pdv;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NfceCfe;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe;
using Mivorio.IntegracaoSyn.Integracoes;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public partial class NfceServico : ServicoBase<NfceIntegracao, Lancamento>
    {
        /// <summary>
        /// Handed unchanged to GeracaoLogIntegracaoSynServico; neither part is read in this class.
        /// </summary>
        private readonly (string, string) _tipoIntegracao;

        public NfceServico(BancoContextoBase contexto, DadosErp dadosErp, int codigoFilial, (string, string) tipoIntegracao) :
            base(contexto, TipoServico.Nfce, dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }

        private List<LancamentoPdv> BuscarLancamento(FiltrosIntegracao filtros)
        {
            // Left join against logs for table TBL_PDV. A sale with no log, or whose log has no
            // IdIntegracaoSyn, passes the filter; one whose log has an id is kept only when
            // ReintegrarLancamentos is set. A sale with several logs yields one row per matching
            // log, so after loading, the GroupBy on CodigoPdv keeps the first row of each sale.
            var resultado = _contexto.LancamentoPdv
            .Where(GeradorFiltros(filtros))
            .Join(
                _contexto.ImpressorasFiscais,
                pdv => pdv.CodigoImpressora,
                impressoraFiscal => impressoraFiscal.Codigo,
                (pdv, impressoraFiscal) => new { pdv, impressoraFiscal }
            )
            .GroupJoin(
                _contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_PDV"),
                x => (long?)x.pdv.CodigoPdv, 
                synLog => synLog.CodigoLancamento, 
                (x, synLogJoin) => new { x, synLogJoin }
            )
            .SelectMany(
                x => x.synLogJoin.DefaultIfEmpty(),
                (x, synLog) => new { x = x.x, synLog }
            )
            .Where(x => 
                (filtros.ReintegrarLancamentos || x.synLog == null 
                || !x.synLog.IdIntegracaoSyn.HasValue) 
                && x.x.impressoraFiscal.Nfce
                && (x.x.pdv.CodigoStatus == (sbyte)StatusVenda.Finalizada 
                || x.x.pdv.CodigoStatus == (sbyte)StatusVenda.Cancelada)
            )
            .Select(x => x.x.pdv).ToList()
            .GroupBy(pdv => pdv.CodigoPdv).Select(g => g.First()).ToList();
            return resultado;
        }

        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var lancamentoPdvs = BuscarLancamento(filtros);

            if (!lancamentoPdvs.Any())
                return null;

            // Customers of the sales are stored in Fornecedores; Convert.ToInt32 throws
            // OverflowException for a code outside the int range. Product data comes from the
            // materials of the sales' items, found by passing every CodigoPdv to BuscarProdutos.
            var lancamentos = new Lancamento
            {
                NumeroLancamentosIntegrados = lancamentoPdvs.Count,
                Fornecedores = new BuscaPessoasServico(_contexto)
                .Buscar(lancamentoPdvs.Select(x => Convert.ToInt32(x.CodigoCliente)).ToList()),
                Produtos = new BuscaProdutosServico(_contexto)
                .Buscar(BuscarProdutos(lancamentoPdvs.Select(x => Convert.ToInt32(x.CodigoPdv)).ToList())
                .Select(x => x.Codigo).ToList(), _entidadeFilial)
            };

            lancamentos.Segmentos = new List<Segmentos> { };
            // One segment per sale, in the order of the loaded list; each lookup service is
            // created anew for the sale and queried by its CodigoPdv.
            lancamentoPdvs.ForEach(x =>
            {
                lancamentos.Segmentos.Add(new Segmentos
                {
                    CabecalhoDocumentoFiscal = new BuscarCabecalhoDocumentoFiscal(_contexto).Buscar(x.CodigoPdv, _entidadeFilial),
                    ImpostoCfop = new BuscarImpostoCfopServico(_contexto).Buscar(x.CodigoPdv),
                    DetalhamentoDocumentoFiscal = new BuscarDetalhamentoDocumentoFiscal(_contexto).Buscar(x.CodigoPdv),
                    ImpostoFederal = new BuscarImpostoFederalServico(_contexto).Buscar(x.CodigoPdv),
                    DuplicatasReceber = new BuscarDuplicataAReceberServico(_contexto).Buscar(x.CodigoPdv),
                    ParcelasDuplicatasReceber = new BuscarDuplicataAReceberParcelaServico(_contexto).Buscar(x.CodigoPdv)
                });
            });

            // The Lancamento is passed by ref, so the returned object is whatever the log service
            // leaves in the variable.
            new GeracaoLogIntegracaoSynServico<Lancamento>(filtros, _tipoIntegracao).GerarLogIntegracaoSyn(ref lancamentos);

            return lancamentos;
        }

        /// <summary>The items sold in the given sales.</summary>
        private List<Material> BuscarProdutos(List<int> codigosPdv) =>
            (from item in _contexto.LancamentoPdvItens
             join material in _contexto.Materiais on item.CodigoMaterial equals material.Codigo
             where codigosPdv.Contains(item.CodigoPdv)
             select material).Distinct().ToList();
}
}
