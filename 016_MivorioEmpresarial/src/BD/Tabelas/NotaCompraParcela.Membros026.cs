using System;
using System.Linq.Expressions;
using LinqToDB;

namespace Mivorio.Empresarial.BD.Tabelas
{
    public partial class NotaCompraParcela
    {
        /// <summary>The entry note (<see cref="CodigoEntrada"/>, CD_LANCAMENTO) under the name the NFCom import filters by; usable in queries.</summary>
        [ExpressionMethod(nameof(CodigoExpressao))]
        public int Codigo { get => CodigoEntrada; set => CodigoEntrada = value; }

        private static Expression<Func<NotaCompraParcela, int>> CodigoExpressao() => x => x.CodigoEntrada;
    }
}
