using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Caliburn.Micro;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Design.ViewModels.Financeiro.Comissoes
{
    /// <summary>
    /// Commissions by receipt (026 menu Comissões Por Recebimento): the commissions the settlements of the
    /// company's branch wrote (TBL_COMISSAO) for receipts in the period, of one seller or all, each worth
    /// its percentage of the received value, and their total.
    /// </summary>
    public class ComissoesViewModel : Screen
    {
        /// <summary>A commission of the list with its value.</summary>
        public class LinhaComissao
        {
            public LinhaComissao(Comissao comissao)
            {
                Comissao = comissao;
                ValorComissao = Math.Round(comissao.ValorRecebimento * comissao.PercentualComissao / 100m, 2, MidpointRounding.AwayFromZero);
            }

            public Comissao Comissao { get; }

            public decimal ValorComissao { get; }
        }

        private DateTime _dataInicial = DateTime.Today.AddDays(1 - DateTime.Today.Day);
        private DateTime _dataFinal = DateTime.Today;
        private int? _codigoVendedor;
        private IReadOnlyList<LinhaComissao> _comissoes = new List<LinhaComissao>();
        private decimal _valorTotal;

        public ComissoesViewModel(IRepositorioBase repositorio, BancoContexto contexto, int codigoEmpresa, int codigoFilial)
        {
            Repositorio = repositorio;
            Contexto = contexto;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            DisplayName = "Comissões Por Recebimento";
        }

        public IRepositorioBase Repositorio { get; }

        public BancoContexto Contexto { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        /// <summary>The first receipt day of the period (the first of this month until chosen).</summary>
        public DateTime DataInicial
        {
            get => _dataInicial;
            set => Set(ref _dataInicial, value);
        }

        /// <summary>The last receipt day of the period (today until chosen).</summary>
        public DateTime DataFinal
        {
            get => _dataFinal;
            set => Set(ref _dataFinal, value);
        }

        /// <summary>The seller whose commissions are listed; all when none.</summary>
        public int? CodigoVendedor
        {
            get => _codigoVendedor;
            set => Set(ref _codigoVendedor, value);
        }

        public IReadOnlyList<LinhaComissao> Comissoes
        {
            get => _comissoes;
            private set => Set(ref _comissoes, value);
        }

        public decimal ValorTotal
        {
            get => _valorTotal;
            private set => Set(ref _valorTotal, value);
        }

        protected override Task OnInitializeAsync(CancellationToken cancellationToken)
        {
            Pesquisar();
            return Task.CompletedTask;
        }

        /// <summary>Reads the commissions of the period (and seller).</summary>
        public void Pesquisar()
        {
            var inicio = DataInicial.Date;
            var fimExclusivo = DataFinal.Date.AddDays(1);
            var consulta = Contexto.GetTable<Comissao>()
                .Where(c => c.CodigoEmpresa == CodigoEmpresa && c.CodigoFilial == CodigoFilial && c.DataBaixa >= inicio && c.DataBaixa < fimExclusivo);
            if (CodigoVendedor != null)
            {
                var vendedor = CodigoVendedor.Value;
                consulta = consulta.Where(c => c.CodigoVendedor == vendedor);
            }

            Comissoes = consulta.OrderBy(c => c.CodigoVendedor).ThenBy(c => c.DataBaixa).ThenBy(c => c.Codigo)
                .ToList().Select(c => new LinhaComissao(c)).ToList();
            ValorTotal = Comissoes.Sum(c => c.ValorComissao);
        }
    }
}
