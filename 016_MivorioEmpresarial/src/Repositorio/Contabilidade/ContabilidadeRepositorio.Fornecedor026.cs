using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Contabilidade
{
    public partial class ContabilidadeRepositorio
    {
        /// <summary>
        /// The supplier's ledger account the company's automatic accounts made for it (TBL_CONTABIL_PLANO_CONTAS.CD_ENTIDADE, the company's),
        /// for the payable's supplier; 0 when none.
        /// </summary>
        public int ObterCodigoContaContabilFornecedor(int codigoLancamento, int codigoEmpresa)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>(
                    "SELECT TOP 1 P.CD_CONTA FROM TBL_CONTABIL_PLANO_CONTAS P INNER JOIN TBL_FINANCEIRO_TITULOS_APAGAR T ON T.CD_FORNECEDOR = P.CD_ENTIDADE WHERE T.CD_LANCAMENTO = @lancamento AND P.CD_EMPRESA = @empresa",
                    new DataParameter("lancamento", codigoLancamento), new DataParameter("empresa", codigoEmpresa)).FirstOrDefault() ?? 0;
        }
    }
}
