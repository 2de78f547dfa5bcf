using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using Caliburn.Micro;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Excecoes;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Negocios.Faturamento;
using TipoPagamento = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.Design.ViewModels
{
    /// <summary>
    /// The payments of a sales document (026's payment-detail buttons on orders, quotations, service
    /// orders and notes): the document's payments and what they leave of its total, through
    /// PagamentoLancamentoServico. A payment is added on a term, wallet and value that the total still
    /// holds, and the instalments are generated again from the terms; an instalment below a term's
    /// minimum removes the document's payments, as 026's screens do. Without permission to change the
    /// instalments (permitirAlterar, from the user's rights on 026's note screen) the payments are only
    /// shown. 026 reloads the document when the screen closes.
    /// </summary>
    public class PagamentosViewModel : Screen
    {
        private readonly PagamentoLancamentoServico _servico;
        private IReadOnlyList<Pagamento> _pagamentos = new List<Pagamento>();
        private decimal _valorRestante;
        private string _mensagem;

        public PagamentosViewModel(OrigemPagamento origem, int codigoEmpresa, int codigoFilial, int codigoLancamento, int codigoUsuario,
            IRepositorioBase repositorio, bool permitirAlterar)
        {
            Origem = origem;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoLancamento = codigoLancamento;
            CodigoUsuario = codigoUsuario;
            Repositorio = repositorio;
            PermitirAlterar = permitirAlterar;
            DisplayName = "Pagamentos";
            _servico = new PagamentoLancamentoServico(repositorio, origem, TipoPagamento.Receber, codigoLancamento);
        }

        public OrigemPagamento Origem { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public int CodigoLancamento { get; }

        public int CodigoUsuario { get; }

        public IRepositorioBase Repositorio { get; }

        public bool PermitirAlterar { get; }

        public IReadOnlyList<Pagamento> Pagamentos
        {
            get => _pagamentos;
            private set => Set(ref _pagamentos, value);
        }

        /// <summary>What the payments leave of the document's total.</summary>
        public decimal ValorRestante
        {
            get => _valorRestante;
            private set => Set(ref _valorRestante, value);
        }

        public string Mensagem
        {
            get => _mensagem;
            private set => Set(ref _mensagem, value);
        }

        protected override Task OnInitializeAsync(CancellationToken cancellationToken)
        {
            Atualizar();
            return Task.CompletedTask;
        }

        /// <summary>Reads the document's payments again.</summary>
        public void Atualizar()
        {
            Pagamentos = _servico.RetornarTodosPagamentos();
            ValorRestante = _servico.CalcularValorRestante(0);
        }

        /// <summary>Adds a payment on the term and wallet; returns whether it was added.</summary>
        public bool AdicionarPagamento(int codigoFormaPagamento, int? codigoCarteira, decimal valor)
        {
            Mensagem = null;
            if (!PodeAlterar())
                return false;

            if (valor <= 0)
            {
                Mensagem = "Informe o valor do pagamento.";
                return false;
            }

            if (_servico.CalcularValorRestante(valor) < 0)
            {
                Mensagem = "O valor informado ultrapassa o valor restante do lançamento.";
                return false;
            }

            var agora = DateTime.Now;
            _servico.AdicionarNovoPagamento(new Pagamento
            {
                CodigoFormaPagamento = codigoFormaPagamento,
                CodigoCarteira = codigoCarteira,
                Valor = valor,
                CodigoUsuario = CodigoUsuario,
                CodigoUsuarioAtualizou = CodigoUsuario,
                DataCadastro = agora,
                DataAtualizacao = agora
            });
            return GerarParcelas(_servico.GerarParcelasAutomaticamente);
        }

        /// <summary>Removes a payment with its instalments.</summary>
        public bool ExcluirPagamento(int codigoPagamento)
        {
            Mensagem = null;
            if (!PodeAlterar())
                return false;

            _servico.ExcluirPagamento(codigoPagamento);
            Atualizar();
            return true;
        }

        /// <summary>Replaces the payments by one on the document's own term for its total, with its instalments.</summary>
        public bool GerarPagamentoAutomaticamente()
        {
            Mensagem = null;
            return PodeAlterar() && GerarParcelas(() => _servico.GerarPagamentoAutomaticamente());
        }

        public Task Fechar()
        {
            return TryCloseAsync(true);
        }

        private bool PodeAlterar()
        {
            if (PermitirAlterar)
                return true;
            Mensagem = "Usuário sem permissão para alterar o parcelamento.";
            return false;
        }

        private bool GerarParcelas(System.Action gerar)
        {
            try
            {
                gerar();
                return true;
            }
            catch (ValorMinimoPermitidoParcelaExcecao ex)
            {
                _servico.ExcluirTodosPagamentos();
                Mensagem = ex.Message;
                return false;
            }
            finally
            {
                Atualizar();
            }
        }
    }
}
