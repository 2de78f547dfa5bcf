using System.Linq;
using Dapper;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Armamento
{
    /// <summary>The serial numbers a firearm registration may name.</summary>
    public partial class BuscarDadosRegistroArmamento
    {
        /// <summary>
        /// The serial number of the weapon sold to the customer in the branch (TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE of the
        /// customer's invoices that are not cancelled), as a row with DS_NR_SERIE, CD_LANCAMENTO and CD_ITEM_NF; null when the
        /// customer bought no weapon with that serial (or the customer is no code).
        /// </summary>
        public dynamic BuscarNumeroSerie(int codigoMaterial, string numeroSerie, string codigoCliente)
        {
            if (!int.TryParse((codigoCliente ?? "").Trim(), out var cliente))
                return null;
            using (var contexto = new BancoContexto())
                return contexto.OpenDbConnection().Query(
                    "SELECT S.DS_NR_SERIE, S.CD_LANCAMENTO, S.CD_ITEM_NF FROM TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE S " +
                    "INNER JOIN TBL_NOTAS_FATURAMENTO N ON N.CD_LANCAMENTO = S.CD_LANCAMENTO " +
                    "WHERE S.CD_MATERIAL = @material AND S.DS_NR_SERIE = @serie AND N.CD_CLIENTE = @cliente AND N.CD_STATUS <> 4 " +
                    "AND N.CD_EMPRESA = @empresa AND N.CD_FILIAL = @filial ORDER BY S.CD_LANCAMENTO DESC",
                    new { material = codigoMaterial, serie = (numeroSerie ?? "").Trim(), cliente, empresa = _codigoEmpresa, filial = _codigoFilial }).FirstOrDefault();
        }
    }
}
