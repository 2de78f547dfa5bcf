/*
 * Reads one invoice's traveller allowance for its report through a single raw SQL query on a data
 * context that is disposed after the read. The inner join to TBL_ENTIDADES drops an allowance
 * whose customer row is missing. The left joins to the products and materials still return a row
 * for an allowance without products, with its product fields empty.
 */
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Entidades;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The invoice's traveller allowance for the full allowance report.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>
        /// The invoice's allowance (TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE) with its customer and its first product
        /// (TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS); null when the invoice has none.
        /// </summary>
        public DadosRelatorioCotaViajante ObterDadosRelatorioCotaViajante(int codigoLancamento)
        {
            // Ordering by CD_COTA descending and taking the first row keeps the highest-coded
            // allowance of the entry; when it has several product rows, the query sets no order
            // among them.
            using (var contexto = new BancoContexto())
                return contexto.Consultar<DadosRelatorioCotaViajante>(
                    "SELECT C.CD_COTA AS CodigoCota, C.CD_LANCAMENTO AS CodigoLancamento, C.CD_ENTIDADE AS CodigoEntidade, E.DS_NOME AS NomeEntidade, " +
                    "C.DS_NOME_VIAJANTE AS NomeViajante, C.DT_ULTIMA_VENDA AS DataUltimaVenda, C.VL_SALDO_COTA AS ValorSaldo, " +
                    "P.CD_PRODUTO AS CodigoProduto, M.DS_MATERIAL AS DescricaoProduto, P.NR_QUANTIDADE AS Quantidade " +
                    "FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE C INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = C.CD_ENTIDADE " +
                    "LEFT JOIN TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS P ON P.CD_COTA = C.CD_COTA LEFT JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = P.CD_PRODUTO " +
                    "WHERE C.CD_LANCAMENTO = @lancamento ORDER BY C.CD_COTA DESC",
                    new DataParameter("lancamento", codigoLancamento)).FirstOrDefault();
        }
    }
}
