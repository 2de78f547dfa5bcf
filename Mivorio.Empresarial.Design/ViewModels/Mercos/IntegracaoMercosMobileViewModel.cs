using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Caliburn.Micro;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.MercosMobile.Enumeradores;

namespace Mivorio.Empresarial.Design.ViewModels.Mercos
{
    /// <summary>
    /// The integration table of the sales-force apps (026 menus Integração Mercos, with the company's mobile
    /// keys and block flag from its order settings, and PluggTo, without them): the user ticks the kinds of
    /// integration and Integrar runs each through the sync of part 034 (MercosMobile.ExecutarIntegracao);
    /// Resultados tells, per kind, the errors the sync logged on the company's integration log
    /// (TBL_EMPRESAS_ECOMMERCE_LOG_ERRO) while it ran.
    /// </summary>
    public class IntegracaoMercosMobileViewModel : Screen
    {
        public IntegracaoMercosMobileViewModel(BancoContexto contexto, int codigoEmpresa, int codigoFilial, int codigoUsuario, DateTime dataInicial, DateTime dataFinal)
        {
            Contexto = contexto;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoUsuario = codigoUsuario;
            DataInicial = dataInicial;
            DataFinal = dataFinal;
            DisplayName = "Tabela de Integração";

            Tipos = new List<TipoIntegracaoMercos>
            {
                new TipoIntegracaoMercos(EnumTipoIntegracao.Produto, "Produtos, categorias, tabelas de preço e imagens"),
                new TipoIntegracaoMercos(EnumTipoIntegracao.Estoque, "Estoque"),
                new TipoIntegracaoMercos(EnumTipoIntegracao.ExportacaoCliente, "Envio de clientes"),
                new TipoIntegracaoMercos(EnumTipoIntegracao.ImportacaoCliente, "Recebimento de clientes"),
                new TipoIntegracaoMercos(EnumTipoIntegracao.Financeiro, "Condições de pagamento e títulos"),
                new TipoIntegracaoMercos(EnumTipoIntegracao.Promocao, "Promoções"),
                new TipoIntegracaoMercos(EnumTipoIntegracao.Pedido, "Pedidos"),
                new TipoIntegracaoMercos(EnumTipoIntegracao.NotaFiscal, "Notas fiscais")
            };
        }

        public IntegracaoMercosMobileViewModel(BancoContexto contexto, int codigoEmpresa, int codigoFilial, int codigoUsuario, DateTime dataInicial, DateTime dataFinal,
                                               string chaveAplicacao, string chaveEmpresa, bool enviaBloqueio)
            : this(contexto, codigoEmpresa, codigoFilial, codigoUsuario, dataInicial, dataFinal)
        {
            ChaveAplicacao = chaveAplicacao;
            ChaveEmpresa = chaveEmpresa;
            EnviaBloqueio = enviaBloqueio;
        }

        public BancoContexto Contexto { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public int CodigoUsuario { get; }

        public DateTime DataInicial { get; }

        public DateTime DataFinal { get; }

        public string ChaveAplicacao { get; }

        public string ChaveEmpresa { get; }

        public bool EnviaBloqueio { get; }

        /// <summary>The kinds of integration MercosMobile.ExecutarIntegracao runs, in the order they are run.</summary>
        public IReadOnlyList<TipoIntegracaoMercos> Tipos { get; }

        /// <summary>The outcome of each kind run by the last Integrar.</summary>
        public BindableCollection<ResultadoIntegracaoMercos> Resultados { get; } = new BindableCollection<ResultadoIntegracaoMercos>();

        /// <summary>
        /// Runs the ticked kinds one after another with the company's keys; the sync logs its own errors and
        /// does not stop on them, so each kind's outcome is read from the log rows it added.
        /// </summary>
        public async Task Integrar()
        {
            Resultados.Clear();
            var integracao = new global::Mivorio.MercosMobile.MercosMobile(CodigoEmpresa, CodigoFilial, DataInicial, DataFinal, CodigoUsuario, ChaveAplicacao, ChaveEmpresa, Contexto, EnviaBloqueio);

            foreach (var tipo in Tipos.Where(x => x.Selecionado))
            {
                var ultimoLog = Contexto.GetTable<EmpresaEcommerceLogErro>().Select(x => (int?)x.Codigo).Max() ?? 0;
                await Task.Run(() => integracao.ExecutarIntegracao(tipo.Tipo));
                var erros = Contexto.GetTable<EmpresaEcommerceLogErro>()
                                    .Where(x => x.Codigo > ultimoLog && x.CodigoEmpresa == CodigoEmpresa && x.CodigoFilial == CodigoFilial)
                                    .OrderBy(x => x.Codigo)
                                    .ToList();
                Resultados.Add(new ResultadoIntegracaoMercos(tipo, erros));
            }
        }
    }

    /// <summary>A kind of integration of the Mercos screen and whether it is ticked.</summary>
    public class TipoIntegracaoMercos : PropertyChangedBase
    {
        private bool _selecionado;

        public TipoIntegracaoMercos(EnumTipoIntegracao tipo, string descricao)
        {
            Tipo = tipo;
            Descricao = descricao;
        }

        public EnumTipoIntegracao Tipo { get; }

        public string Descricao { get; }

        public bool Selecionado
        {
            get => _selecionado;
            set => Set(ref _selecionado, value);
        }
    }

    /// <summary>What one kind of integration left: the errors it logged.</summary>
    public class ResultadoIntegracaoMercos
    {
        public ResultadoIntegracaoMercos(TipoIntegracaoMercos tipo, IReadOnlyList<EmpresaEcommerceLogErro> erros)
        {
            Tipo = tipo.Tipo;
            Descricao = tipo.Descricao;
            Erros = erros;
        }

        public EnumTipoIntegracao Tipo { get; }

        public string Descricao { get; }

        public IReadOnlyList<EmpresaEcommerceLogErro> Erros { get; }

        public string Situacao => Erros.Count == 0 ? "Concluída" : $"Concluída com {Erros.Count} erro(s): {string.Join(" | ", Erros.Select(x => x.Retorno))}";
    }
}
