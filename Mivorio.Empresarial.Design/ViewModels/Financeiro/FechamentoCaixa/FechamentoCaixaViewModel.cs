using System;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Caliburn.Micro;
using LinqToDB;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Financeiro;
using Mivorio.Empresarial.Entities.Usuarios;

namespace Mivorio.Empresarial.Design.ViewModels.Financeiro.FechamentoCaixa
{
    /// <summary>
    /// The cash closing (026 menu Fechamento de Caixa): the user's open register (TBL_FINANCEIRO_HISTORICO_CAIXA
    /// with no closing date, the one 026 opens in CadastrarHistoricoCaixa) is closed with the date and the
    /// closing value. Only a user with a cash account (TBL_USUARIOS.CD_CONTA_CORRENTE) has a register. The
    /// user may instead ask for a cash supply: the screen closes with GeraSuprimento set, and 026 opens the
    /// transfer into the user's cash account and then a new closing screen.
    /// </summary>
    public class FechamentoCaixaViewModel : Screen
    {
        private HistoricoCaixa _caixaAberto;
        private decimal _valorFechamento;
        private string _mensagem;

        public FechamentoCaixaViewModel(IRepositorioBase repositorio, int codigoUsuario, int codigoEmpresa, int codigoFilial)
        {
            Repositorio = repositorio;
            CodigoUsuario = codigoUsuario;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            DisplayName = "Fechamento de Caixa Financeiro";
        }

        public IRepositorioBase Repositorio { get; }

        public int CodigoUsuario { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        /// <summary>The user asked for a cash supply before closing (read and reset by 026).</summary>
        public bool GeraSuprimento { get; set; }

        /// <summary>The user's open register; null when none is open.</summary>
        public HistoricoCaixa CaixaAberto
        {
            get => _caixaAberto;
            private set => Set(ref _caixaAberto, value);
        }

        /// <summary>The value the register is closed with (the opening value until the user types another).</summary>
        public decimal ValorFechamento
        {
            get => _valorFechamento;
            set => Set(ref _valorFechamento, value);
        }

        public string Mensagem
        {
            get => _mensagem;
            private set => Set(ref _mensagem, value);
        }

        protected override Task OnInitializeAsync(CancellationToken cancellationToken)
        {
            Carregar();
            return Task.CompletedTask;
        }

        /// <summary>Reads the user's open register; says why there is none in Mensagem.</summary>
        public void Carregar()
        {
            Mensagem = null;
            using (var contexto = Repositorio.AbrirContexto())
            {
                var contaCaixa = contexto.GetTable<Usuario>().Where(u => u.Codigo == CodigoUsuario).Select(u => u.CodigoContaCorrente).FirstOrDefault();
                if (contaCaixa == null || contaCaixa <= 0)
                {
                    CaixaAberto = null;
                    Mensagem = "O usuário não possui uma conta caixa configurada!";
                    return;
                }

                CaixaAberto = contexto.GetTable<HistoricoCaixa>()
                    .Where(c => c.CodigoUsuario == CodigoUsuario && c.DataFechamento == null)
                    .OrderByDescending(c => c.DataAbertura)
                    .FirstOrDefault();
            }

            if (CaixaAberto == null)
                Mensagem = "Não foi encontrado um Caixa em Aberto";
            else
                ValorFechamento = CaixaAberto.ValorAbertura;
        }

        /// <summary>Closes the open register now with ValorFechamento and closes the screen; returns whether it was closed.</summary>
        public async Task<bool> FecharCaixa()
        {
            if (CaixaAberto == null)
            {
                Mensagem = "Não foi encontrado um Caixa em Aberto";
                return false;
            }

            var dataFechamento = DateTime.Now;
            int alterados;
            using (var contexto = Repositorio.AbrirContexto())
                alterados = contexto.GetTable<HistoricoCaixa>()
                    .Where(c => c.Codigo == CaixaAberto.Codigo && c.DataFechamento == null)
                    .Set(c => c.DataFechamento, dataFechamento)
                    .Set(c => c.ValorFechamento, ValorFechamento)
                    .Update();

            if (alterados == 0)
            {
                // Closed meanwhile (another screen): nothing is written twice.
                Carregar();
                return false;
            }

            CaixaAberto.DataFechamento = dataFechamento;
            CaixaAberto.ValorFechamento = ValorFechamento;
            await TryCloseAsync(true);
            return true;
        }

        /// <summary>Asks 026 for a cash supply: the screen closes with GeraSuprimento set.</summary>
        public Task GerarSuprimento()
        {
            GeraSuprimento = true;
            return TryCloseAsync(false);
        }
    }
}
