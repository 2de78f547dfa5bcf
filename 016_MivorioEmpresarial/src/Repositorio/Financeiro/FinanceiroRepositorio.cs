/*
 * Reads the branch's finance settings, wallets and accounts with parameterised SQL, and each
 * method here opens and disposes its own BancoContexto, so no connection or state outlives a call.
 * The settings row is read into the private Configuracao shape and then mapped onto
 * ConfiguracoesFinanceiro, with NULL columns becoming 0. Payment terms are delegated to a new
 * FaturamentoRepositorio, and the cash-register lookup is an account lookup by code.
 */
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Financeiro;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.Empresarial.Repositorio.Faturamentos;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The finance settings and registrations: payment terms, wallets, accounts.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>
        /// Row shape the settings query fills by its column aliases (CodigoEmpresa, CodigoFilial,
        /// Metodo, Modo); only ObterConfiguracao reads it.
        /// </summary>
        private sealed class Configuracao
        {
            public int CodigoEmpresa { get; set; }
            public int CodigoFilial { get; set; }
            /// <summary>
            /// Nullable, as is Modo, so a NULL column maps without error; ObterConfiguracao turns
            /// null into 0.
            /// </summary>
            public int? Metodo { get; set; }
            public int? Modo { get; set; }
        }

        public FinanceiroRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The branch's finance settings, or null when it has none.</summary>
        public ConfiguracoesFinanceiro ObterConfiguracao(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
            {
                // The query has no ORDER BY, so if the branch had several rows the first one the
                // database returns would be taken.
                var configuracao = contexto.Query<Configuracao>(
                    "SELECT CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, NR_METODO_RECALCULAR_PARCELAS AS Metodo, NR_MODO_CONFERENCIA_CAIXA AS Modo " +
                    "FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault();
                // Example: a row with Metodo NULL and Modo 2 gives CodigoMetodoRecalculoParcelas 0
                // and ModoConferenciaCaixa (ModoConferenciaCaixa)2; the int cast does not check
                // that the value is a defined member.
                return configuracao == null ? null : new ConfiguracoesFinanceiro
                {
                    CodigoEmpresa = configuracao.CodigoEmpresa,
                    CodigoFilial = configuracao.CodigoFilial,
                    CodigoMetodoRecalculoParcelas = configuracao.Metodo ?? 0,
                    ModoConferenciaCaixa = (ModoConferenciaCaixa)(configuracao.Modo ?? 0)
                };
            }
        }

        /// <summary>The payment term, or null.</summary>
        public FormaPagamento ObterFormaPagamento(int codigoFormaPagamento)
        {
            // Each call builds a new FaturamentoRepositorio and returns its result as it comes,
            // null included.
            return new FaturamentoRepositorio().ObterFormaPagamento(codigoFormaPagamento);
        }

        /// <summary>The wallet, or null.</summary>
        public Carteira ObterCarteira(int codigoCarteira)
        {
            // The aliases Codigo, Descricao and ExibirAberturaFechamentoCaixa are what map the
            // columns onto Carteira's properties; renaming either side breaks the mapping.
            using (var contexto = new BancoContexto())
                return contexto.Query<Carteira>("SELECT CD_CARTEIRA AS Codigo, DS_CARTEIRA AS Descricao, X_EXIBIR_ABERTURA_FECHAMENTO_CAIXA AS ExibirAberturaFechamentoCaixa FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = @codigo",
                    new DataParameter("codigo", codigoCarteira)).FirstOrDefault();
        }

        /// <summary>The account, or null (also when no code is given).</summary>
        public ContaCorrente ObterContaCorrente(int? codigoContaCorrente)
        {
            // A missing code returns before any context is opened, so no query runs.
            if (codigoContaCorrente == null)
                return null;
            // codigoContaCorrente.Value is read only after the null check above.
            using (var contexto = new BancoContexto())
                return contexto.Query<ContaCorrente>(
                    "SELECT CD_CONTA_CORRENTE AS Codigo, DS_CONTA_CORRENTE AS Descricao, CD_ENTIDADE AS CodigoEntidade FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = @codigo",
                    new DataParameter("codigo", codigoContaCorrente.Value)).FirstOrDefault();
        }

        /// <summary>The cash register chosen on the screen (an account of TBL_FINANCEIRO_CONTA_CORRENTE), or null.</summary>
        public ContaCorrente ObterCaixaPessoaSelecionado(int codigoCaixa)
        {
            // The int widens to int?, so this path never takes the null branch and always queries
            // TBL_FINANCEIRO_CONTA_CORRENTE by CD_CONTA_CORRENTE.
            return ObterContaCorrente(codigoCaixa);
        }
    }
}
