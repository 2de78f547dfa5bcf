using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Caliburn.Micro;
using LinqToDB;
using LinqToDB.Data;
using LinqToDB.Mapping;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Design.ViewModels.Financeiro.FechamentoCaixa
{
    /// <summary>
    /// The cash history (026 menu Histórico de Caixa, shown when the branch checks its cash registers,
    /// ModoConferenciaCaixa): the registers of TBL_FINANCEIRO_HISTORICO_CAIXA with their operator, as 026's
    /// own register search reads them (the operator code from the register), the latest opening first; an open register has no closing date.
    /// </summary>
    public class HistoricoCaixaViewModel : Screen
    {
        /// <summary>A register of the history.</summary>
        public class LinhaHistoricoCaixa
        {
            [Column("CD_CODIGO")]
            public int Codigo { get; set; }

            [Column("CD_USUARIO")]
            public int? CodigoUsuario { get; set; }

            [Column("DS_USUARIO")]
            public string Operador { get; set; }

            [Column("DT_ABERTURA")]
            public DateTime DataAbertura { get; set; }

            [Column("DT_FECHAMENTO")]
            public DateTime? DataFechamento { get; set; }

            [Column("VL_ABERTURA")]
            public decimal ValorAbertura { get; set; }

            [Column("VL_FECHAMENTO")]
            public decimal ValorFechamento { get; set; }

            public bool Aberto => DataFechamento == null;
        }

        private IReadOnlyList<LinhaHistoricoCaixa> _caixas = new List<LinhaHistoricoCaixa>();

        public HistoricoCaixaViewModel(IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial, int codigoUsuario)
        {
            Repositorio = repositorio;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoUsuario = codigoUsuario;
            DisplayName = "Histórico de Caixa Financeiro";
        }

        public IRepositorioBase Repositorio { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public int CodigoUsuario { get; }

        public IReadOnlyList<LinhaHistoricoCaixa> Caixas
        {
            get => _caixas;
            private set => Set(ref _caixas, value);
        }

        protected override Task OnInitializeAsync(CancellationToken cancellationToken)
        {
            Atualizar();
            return Task.CompletedTask;
        }

        /// <summary>Reads the registers again.</summary>
        public void Atualizar()
        {
            using (var contexto = Repositorio.AbrirContexto())
                Caixas = contexto.Query<LinhaHistoricoCaixa>(
                        "SELECT CAIXA.CD_CODIGO, CAIXA.CD_USUARIO, USUARIO.DS_USUARIO, CAIXA.DT_ABERTURA, CAIXA.DT_FECHAMENTO, CAIXA.VL_ABERTURA, CAIXA.VL_FECHAMENTO " +
                        "FROM TBL_FINANCEIRO_HISTORICO_CAIXA CAIXA LEFT JOIN TBL_USUARIOS USUARIO ON USUARIO.CD_CODUSUARIO = CAIXA.CD_USUARIO " +
                        "ORDER BY CAIXA.DT_ABERTURA DESC, CAIXA.CD_CODIGO DESC")
                    .ToList();
        }
    }
}
