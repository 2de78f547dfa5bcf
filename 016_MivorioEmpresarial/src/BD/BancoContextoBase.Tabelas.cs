/*
 * Exposes one LinqToDB table per entity that the integration services query, as properties of the
 * shared data context. Each property calls GetTable for its mapped type, so every access returns a
 * queryable table on this context instance. As a partial declaration, it adds these members to
 * BancoContextoBase next to the tables declared in its other parts.
 */
using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.BD.Tabelas.Contabilidade;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using Mivorio.Empresarial.BD.Tabelas.Pdv;

namespace Mivorio.Empresarial.BD
{
    /// <summary>The tables the Syn integration services (032) query.</summary>
    public partial class BancoContextoBase
    {
        public ITable<Entidade> Entidades => this.GetTable<Entidade>();

        public ITable<Material> Materiais => this.GetTable<Material>();

        public ITable<NaturezaMaterial> NaturezasMateriais => this.GetTable<NaturezaMaterial>();

        /// <summary>
        /// Sales notes are grouped here: header, items, services and installments, exposed as
        /// NotasSaida* but mapped to the NotaFiscal types.
        /// </summary>
        public ITable<NotaFiscal> NotasSaida => this.GetTable<NotaFiscal>();

        public ITable<NotaFiscalItens> NotasSaidaItem => this.GetTable<NotaFiscalItens>();

        public ITable<NotaFiscalServico> NotasSaidaServico => this.GetTable<NotaFiscalServico>();

        public ITable<NotaFiscalParcela> NotaSaidaParcela => this.GetTable<NotaFiscalParcela>();

        /// <summary>
        /// Purchase notes and their items.
        /// </summary>
        public ITable<NotaCompra> NotasCompras => this.GetTable<NotaCompra>();

        public ITable<NotaCompraItens> NotaCompraItens => this.GetTable<NotaCompraItens>();

        /// <summary>
        /// Other issued notes, their items and their installment payments.
        /// </summary>
        public ITable<OutrasNotasEmitidas> OutrasNotas => this.GetTable<OutrasNotasEmitidas>();

        public ITable<OutrasNotasItens> OutrasNotasItens => this.GetTable<OutrasNotasItens>();

        public ITable<PagamentoParcelaOutrasNotas> PagamentoParcelaOutrasNotas => this.GetTable<PagamentoParcelaOutrasNotas>();

        public ITable<TipoDocumento> TiposDocumento => this.GetTable<TipoDocumento>();

        public ITable<SerieNota> Series => this.GetTable<SerieNota>();

        /// <summary>
        /// Point-of-sale entries, their items, the fiscal printers and the Z reductions.
        /// </summary>
        public ITable<LancamentoPdv> LancamentoPdv => this.GetTable<LancamentoPdv>();

        public ITable<LancamentoPdvItens> LancamentoPdvItens => this.GetTable<LancamentoPdvItens>();

        public ITable<ImpressoraFiscalPdv> ImpressorasFiscais => this.GetTable<ImpressoraFiscalPdv>();

        public ITable<PdvReducaoZ> LancamentoReducaoZ => this.GetTable<PdvReducaoZ>();

        /// <summary>
        /// Freight bills, their installments and the CT-e configuration.
        /// </summary>
        public ITable<CTETransportesConhecimentoFrete> CTETransporteConhecimentoFrete => this.GetTable<CTETransportesConhecimentoFrete>();

        public ITable<CTEFreteParcelas> CTEFreteParcelas => this.GetTable<CTEFreteParcelas>();

        public ITable<ConfiguracaoCte> ConfiguracoesCte => this.GetTable<ConfiguracaoCte>();

        /// <summary>
        /// Accounting export settings, accounting entries, their histories and the chart of
        /// accounts.
        /// </summary>
        public ITable<ConfiguracaoExportacaoContabil> ConfiguracoesExportacaoContabil => this.GetTable<ConfiguracaoExportacaoContabil>();

        public ITable<LancamentoContabil> LancamentoContabil => this.GetTable<LancamentoContabil>();

        public ITable<HistoricoContabil> HistoricoContabil => this.GetTable<HistoricoContabil>();

        public ITable<PlanoConta> PlanoContas => this.GetTable<PlanoConta>();

        /// <summary>
        /// Payable titles and their settlements.
        /// </summary>
        public ITable<TituloPagar> TituloPagar => this.GetTable<TituloPagar>();

        public ITable<TituloPagarBaixa> TituloPagarBaixa => this.GetTable<TituloPagarBaixa>();

        /// <summary>
        /// Log rows of the Syn integration.
        /// </summary>
        public ITable<LogIntegracaoSyn> LogsIntegracoesSyn => this.GetTable<LogIntegracaoSyn>();
    }
}
