using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Caliburn.Micro;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Contabilidade.Enumeradores;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;

namespace Mivorio.Empresarial.Design.ViewModels.Arquivos
{
    /// <summary>
    /// The fiscal/accounting integration with Syn (026 menu "Integração Fiscal/Contábil - SYN"): the user
    /// sets the filters of the services of part 032 (company, branch, period, series, document numbers,
    /// whether entries already sent go again) and ticks the documents to send; Integrar runs the service
    /// of each ticked document, in the list's order, and Logs shows the LogIntegracao each one returned.
    /// </summary>
    public class IntegracaoApiSynViewModel : Screen
    {
        private readonly Func<BancoContextoBase> _novoContexto;
        private int _codigoEmpresa;
        private int _codigoFilial;
        private DateTime _dataInicial;
        private DateTime _dataFinal;
        private string _codigoSerieNota;
        private int? _numeroDocumentoInicial;
        private int? _numeroDocumentoFinal;
        private bool _reintegrarLancamentos;

        public IntegracaoApiSynViewModel(int codigoEmpresa, int codigoFilial, DateTime data)
            : this(codigoEmpresa, codigoFilial, data, () => new BancoContexto())
        {
        }

        internal IntegracaoApiSynViewModel(int codigoEmpresa, int codigoFilial, DateTime data, Func<BancoContextoBase> novoContexto)
        {
            _novoContexto = novoContexto;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            Data = data;
            // The month of the given date, up to that date.
            _dataInicial = new DateTime(data.Year, data.Month, 1);
            _dataFinal = data.Date;
            DisplayName = "Integração Fiscal/Contábil - SYN";

            Documentos = new List<DocumentoIntegracaoSyn>
            {
                new DocumentoIntegracaoSyn("Notas fiscais de saída", (c, d, f, x, r) => new NotaSaidaServico(c, d, f, (r, "TBL_NOTAS_FATURAMENTO")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("Notas fiscais de entrada", (c, d, f, x, r) => new NotaEntradaServico(c, d, f, (r, "TBL_COMPRAS_NOTAFISCAL_ENTRADA")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("Outras notas de saída", (c, d, f, x, r) => new OutrasNotasSaidaServico(c, d, f, (r, "TBL_NOTAS_EMITIDAS")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("Outras notas de entrada", (c, d, f, x, r) => new OutrasNotasEntradaServico(c, d, f, (r, "TBL_NOTAS_EMITIDAS")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("NFC-e", (c, d, f, x, r) => new NfceServico(c, d, f, (r, "TBL_PDV")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("CF-e", (c, d, f, x, r) => new CfeServico(c, d, f, (r, "TBL_PDV")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("Cupons e reduções Z do PDV", (c, d, f, x, r) => new PdvServico(c, d, f, (r, "TBL_PDV")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("CT-e", (c, d, f, x, r) => new CteServico(c, d, f, (r, "TBL_TRANSPORTES_CONHECIMENTO_FRETE")).Integrar(x, r)),
                // The accounting service takes the origin of its entries' management document from the
                // first origin it is given, so it runs once for each origin.
                new DocumentoIntegracaoSyn("Lançamentos contábeis", Enum.GetValues(typeof(OrigemContabilizacao)).Cast<OrigemContabilizacao>()
                    .Select(o => ($"Lançamentos contábeis - {o}", (ExecucaoSyn)((c, d, f, x, r) => new LancamentoContabilServico(c, d, f, new List<OrigemContabilizacao> { o }).Integrar(x, r))))),
                new DocumentoIntegracaoSyn("Plano de contas", (c, d, f, x, r) => new PlanoContaServico(c, d, f, default(TipoIntegracaoSynPlanoConta), (r, "TBL_CONTABIL_PLANO_CONTAS")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("Inventário", (c, d, f, x, r) => new InventarioServico(c, d, f).Integrar(x, r)),
                new DocumentoIntegracaoSyn("Duplicatas a pagar", (c, d, f, x, r) => new DuplicataApagarServico(c, d, f, (r, "TBL_FINANCEIRO_TITULOS_APAGAR")).Integrar(x, r)),
                new DocumentoIntegracaoSyn("Duplicatas a receber", (c, d, f, x, r) => new DuplicataAReceberServio(c, d, f, (r, "TBL_FINANCEIRO_TITULOS_ARECEBER")).Integrar(x, r))
            };
        }

        public DateTime Data { get; }

        public int CodigoEmpresa
        {
            get => _codigoEmpresa;
            set => Set(ref _codigoEmpresa, value);
        }

        public int CodigoFilial
        {
            get => _codigoFilial;
            set => Set(ref _codigoFilial, value);
        }

        public DateTime DataInicial
        {
            get => _dataInicial;
            set => Set(ref _dataInicial, value);
        }

        /// <summary>The last day of the period, included.</summary>
        public DateTime DataFinal
        {
            get => _dataFinal;
            set => Set(ref _dataFinal, value);
        }

        public string CodigoSerieNota
        {
            get => _codigoSerieNota;
            set => Set(ref _codigoSerieNota, value);
        }

        public int? NumeroDocumentoInicial
        {
            get => _numeroDocumentoInicial;
            set => Set(ref _numeroDocumentoInicial, value);
        }

        public int? NumeroDocumentoFinal
        {
            get => _numeroDocumentoFinal;
            set => Set(ref _numeroDocumentoFinal, value);
        }

        public bool ReintegrarLancamentos
        {
            get => _reintegrarLancamentos;
            set => Set(ref _reintegrarLancamentos, value);
        }

        public IReadOnlyList<DocumentoIntegracaoSyn> Documentos { get; }

        /// <summary>The logs of the last Integrar, one per service run.</summary>
        public BindableCollection<LogIntegracao> Logs { get; } = new BindableCollection<LogIntegracao>();

        /// <summary>
        /// Sends the ticked documents with the screen's filters. A service that fails (Syn refuses the
        /// batch, the database can't be read) gets an error log with the reason, and the others still run.
        /// </summary>
        public async Task Integrar()
        {
            Logs.Clear();
            var filtros = new FiltrosIntegracao
            {
                CodigoEmpresa = CodigoEmpresa,
                CodigoFilial = CodigoFilial,
                CodigoSerieNota = CodigoSerieNota,
                DataEmissaoInicial = DataInicial.Date,
                // The services take the end of the period as excluded.
                DataEmissaoFinal = DataFinal.Date.AddDays(1),
                NumeroDocumentoInicial = NumeroDocumentoInicial,
                NumeroDocumentoFinal = NumeroDocumentoFinal,
                ReintegrarLancamentos = ReintegrarLancamentos
            };

            foreach (var (rotulo, executar) in Documentos.Where(x => x.Selecionado).SelectMany(x => x.Execucoes))
                Logs.Add(await Task.Run(() => Executar(filtros, rotulo, executar)));
        }

        private LogIntegracao Executar(FiltrosIntegracao filtros, string rotulo, ExecucaoSyn executar)
        {
            try
            {
                using (var contexto = _novoContexto())
                    return executar(contexto, BuscarDadosErp(contexto, filtros.CodigoFilial), filtros.CodigoFilial, filtros, rotulo);
            }
            catch (Exception ex)
            {
                return new LogIntegracao { Status = StatusRequisicao.Falha, Mensagem = $"{rotulo}: {ex.Message}" };
            }
        }

        /// <summary>
        /// Syn is told the branch's CNPJ as its client and the CNPJ of the branch's accounting office
        /// (TBL_EMPRESAS_FILIAIS.CD_ESCRITORIO_CONTABIL, the entity set on the branch's registration).
        /// </summary>
        private static DadosErp BuscarDadosErp(BancoContextoBase contexto, int codigoFilial)
        {
            var cnpjFilial = (from filial in contexto.Filiais
                              join entidade in contexto.Entidades on filial.CodigoEntidade equals entidade.Codigo
                              where filial.Codigo == codigoFilial
                              select entidade.NumeroCPFCNPJSemFormatacao).FirstOrDefault();

            var cnpjEscritorio = contexto.Query<string>(
                "SELECT E.NR_CPFCNPJSEM_FORMATACAO FROM TBL_EMPRESAS_FILIAIS F INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = F.CD_ESCRITORIO_CONTABIL WHERE F.CD_FILIAL = @filial",
                new DataParameter("filial", codigoFilial)).FirstOrDefault();

            return new DadosErp { CnpjCliente = cnpjFilial, CnpjEscritorio = cnpjEscritorio };
        }
    }

    /// <summary>One run of a Syn service: context, ERP data, branch, filters and the label of its log.</summary>
    public delegate LogIntegracao ExecucaoSyn(BancoContextoBase contexto, DadosErp dadosErp, int codigoFilial, FiltrosIntegracao filtros, string rotulo);

    /// <summary>A document of the Syn screen: its label, whether it is ticked, and the service runs that send it.</summary>
    public class DocumentoIntegracaoSyn : PropertyChangedBase
    {
        private bool _selecionado;

        public DocumentoIntegracaoSyn(string descricao, ExecucaoSyn executar)
            : this(descricao, new[] { (descricao, executar) })
        {
        }

        public DocumentoIntegracaoSyn(string descricao, IEnumerable<(string Rotulo, ExecucaoSyn Executar)> execucoes)
        {
            Descricao = descricao;
            Execucoes = execucoes.ToList();
        }

        public string Descricao { get; }

        public bool Selecionado
        {
            get => _selecionado;
            set => Set(ref _selecionado, value);
        }

        public IReadOnlyList<(string Rotulo, ExecucaoSyn Executar)> Execucoes { get; }
    }
}
