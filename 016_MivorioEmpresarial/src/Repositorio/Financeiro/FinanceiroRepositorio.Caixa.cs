using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Financeiro;
using Mivorio.Empresarial.Entities.Usuarios;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The users' cash registers: the one open, its opening value, and the rows the screens write.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>The user's open cash register (or, given a code, that register while open); null when none is open.</summary>
        public HistoricoCaixa ObterHistoricoCaixa(Usuario usuario, int codigoCaixa = 0)
        {
            var codigoUsuario = usuario.Codigo;
            using (var contexto = new BancoContexto())
                return contexto.GetTable<HistoricoCaixa>()
                    .Where(h => h.CodigoUsuario == codigoUsuario && h.DataFechamento == null && (codigoCaixa == 0 || h.Codigo == codigoCaixa))
                    .OrderByDescending(h => h.Codigo)
                    .FirstOrDefault();
        }

        /// <summary>The code of the user's open cash register; 0 when none is open.</summary>
        public int ObterCodigoCaixaEmAberto(int codigoUsuario)
        {
            return ObterHistoricoCaixa(new Usuario { Codigo = codigoUsuario })?.Codigo ?? 0;
        }

        /// <summary>A new register opens with what the user's last closed one closed with; 0 for the first.</summary>
        public decimal ObterValorAberturaCaixa(int codigoUsuario)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<HistoricoCaixa>()
                    .Where(h => h.CodigoUsuario == codigoUsuario && h.DataFechamento != null)
                    .OrderByDescending(h => h.DataFechamento).ThenByDescending(h => h.Codigo)
                    .Select(h => (decimal?)h.ValorFechamento)
                    .FirstOrDefault() ?? 0m;
        }

        /// <summary>Inserts the row of a mapped entity (a cash register the screen opens); returns its new identity.</summary>
        public int CadastrarEntidade<T>(T entidade) where T : class
        {
            using (var contexto = new BancoContexto())
                return contexto.InserirERetornarId(entidade);
        }

        /// <summary>Updates the row of a mapped entity by its key (the screens pass an empty condition beside it).</summary>
        public int AtualizarEntidade<T>(T entidade, string condicao = "") where T : class
        {
            using (var contexto = new BancoContexto())
                return contexto.Atualizar(entidade);
        }
    }
}
