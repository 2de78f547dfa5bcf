using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The income tax (IRRF) and CSLL withheld on a document's items: the rates of each item's nature
    /// (TBL_CME.NR_PERCENTUAL_IRRF_PRODUTO / NR_PERCENTUAL_CSLL_PRODUTO) applied to the item's total.
    /// </summary>
    internal static class RetencaoItens
    {
        public static void CalcularIrrf(BancoContextoBase contexto, string tabelaItens, string chave, int codigoDocumento)
        {
            Calcular(contexto, tabelaItens, chave, codigoDocumento, "IRRF");
        }

        public static void CalcularCsll(BancoContextoBase contexto, string tabelaItens, string chave, int codigoDocumento)
        {
            Calcular(contexto, tabelaItens, chave, codigoDocumento, "CSLL");
        }

        private static void Calcular(BancoContextoBase contexto, string tabelaItens, string chave, int codigoDocumento, string imposto)
        {
            contexto.Executar(
                $"UPDATE I SET AL_{imposto} = ISNULL(C.NR_PERCENTUAL_{imposto}_PRODUTO, 0), VL_{imposto} = ROUND(I.VL_TOTAL * ISNULL(C.NR_PERCENTUAL_{imposto}_PRODUTO, 0) / 100, 2) " +
                $"FROM {tabelaItens} I LEFT JOIN TBL_CME C ON C.CD_CME = I.CD_CME WHERE I.{chave} = @documento",
                new DataParameter("documento", codigoDocumento));
        }
    }
}
