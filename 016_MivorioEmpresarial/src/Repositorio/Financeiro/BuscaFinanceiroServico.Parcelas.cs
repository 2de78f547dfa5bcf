using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The entity's receivable instalments the annual clearance letter checks.</summary>
    public partial class BuscaFinanceiroServico
    {
        /// <summary>The instalments of the entity's receivables due in the period (both days included), in due-date order.</summary>
        public List<TituloReceberParcela> BuscarParcelasEntidadePeriodo(int codigoEntidade, DateTime dataInicial, DateTime dataFinal)
        {
            var inicio = dataInicial.Date;
            var fim = dataFinal.Date.AddDays(1);
            return (from parcela in _contexto.GetTable<TituloReceberParcela>()
                    join titulo in _contexto.GetTable<TituloReceber>() on parcela.CodigoTituloReceber equals titulo.Codigo
                    where titulo.CodigoEntidade == codigoEntidade && parcela.DataVencimento >= inicio && parcela.DataVencimento < fim
                    orderby parcela.DataVencimento, parcela.NumeroParcela
                    select parcela).ToList();
        }
    }
}
