using System;
using System.Linq.Expressions;
using LinqToDB;

namespace Mivorio.Empresarial.BD.Tabelas
{
    public partial class CustosDesdobrados
    {
        /// <summary>The entry the cost split belongs to (<see cref="Codigo"/>, CD_LANCAMENTO) under the name the settlement screens filter by; usable in queries.</summary>
        [ExpressionMethod(nameof(CodigoLancamentoExpressao))]
        public long CodigoLancamento { get => Codigo; set => Codigo = value; }

        private static Expression<Func<CustosDesdobrados, long>> CodigoLancamentoExpressao() => x => x.Codigo;
    }
}
