/*
 * Reads one month's stored balances of the CDO stock report into SaldoAnteriorCdo. Each column is
 * aliased to the entity's member name so the query maps by name. BuscarSaldo opens its own data
 * context on each call and closes it on return.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Relatorios;

namespace Mivorio.Empresarial.Repositorio.Relatorios
{
    /// <summary>The CDO stock report's month balances (TBL_RELATORIO_ESTOQUE_CDO_SALDOS, one row per month).</summary>
    public class RelatorioEstoqueCdoRepositorio
    {
        private readonly IRepositorioBase _repositorio;

        public RelatorioEstoqueCdoRepositorio(IRepositorioBase repositorio, int ano, int mes, List<int> codigosMateriais, List<int> codigosSubgrupos)
        {
            _repositorio = repositorio;
        }

        /// <summary>The balance kept for the month, or null.</summary>
        public SaldoAnteriorCdo BuscarSaldo(int mes, int ano)
        {
            // The filter compares MONTH and YEAR of DT_SALDO, so a row at any day or time in that
            // month matches. With no ORDER BY, FirstOrDefault takes whichever matching row the
            // server returns first. Note the argument order is mes, then ano.
            using (var contexto = new BancoContexto())
                return contexto.Query<SaldoAnteriorCdo>(
                    "SELECT DT_SALDO AS Data, VL_SALDO_ARROZ_BENEFICIADO AS ValorSaldoArrozBeneficiado, VL_SALDO_ARROZ_CASCA_PROPRIO AS ValorSaldoArrozCascaProprio, " +
                    "VL_SALDO_ARROZ_CASCA_TERCEIRO AS ValorSaldoArrozCascaTerceiro, VL_INDICE_GRAO AS ValorIndiceGrao FROM TBL_RELATORIO_ESTOQUE_CDO_SALDOS " +
                    "WHERE MONTH(DT_SALDO) = @mes AND YEAR(DT_SALDO) = @ano",
                    new DataParameter("mes", mes), new DataParameter("ano", ano)).FirstOrDefault();
        }
    }
}
