using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The complementary values (the C197 records) a document's natures set by themselves: each item whose nature (TBL_CME) names a benefit
    /// operation (CD_OPERACAO_FISCAL_BENEFICIO) gets a complementary row of that operation (TBL_NOTAS_FATURAMENTO_COMPLEMENTARES for "NFV",
    /// TBL_NOTAS_EMITIDAS_COMPLEMENTARES for "NFO", TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES for "NFE"): the item's ICMS rate on its total.
    /// </summary>
    public class GeracaoInformacoesComplementaresServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly string _origem;

        public GeracaoInformacoesComplementaresServico(BancoContextoBase contexto, string origem)
        {
            _contexto = contexto;
            _origem = origem;
        }

        /// <summary>Writes the document's nature-set complementary rows; false when no item's nature sets one (the manual way then runs).</summary>
        public bool GerarComplementarPelaNaturezaAutomatico(int codigoLancamento)
        {
            string itens, complementares, chave;
            switch (_origem)
            {
                case "NFV": itens = "TBL_NOTAS_FATURAMENTO_ITENS"; complementares = "TBL_NOTAS_FATURAMENTO_COMPLEMENTARES"; chave = "CD_LANCAMENTO"; break;
                case "NFO": itens = "TBL_NOTAS_EMITIDAS_ITENS"; complementares = "TBL_NOTAS_EMITIDAS_COMPLEMENTARES"; chave = "CD_NOTA"; break;
                case "NFE": itens = "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS"; complementares = "TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES"; chave = "CD_ENTRADA"; break;
                default: return false;
            }
            var codigo = new DataParameter("codigo", codigoLancamento);
            var existe = _contexto.Query<int>($"SELECT COUNT(*) FROM {itens} I INNER JOIN TBL_CME C ON C.CD_CME = I.CD_CME WHERE I.{chave} = @codigo AND C.CD_OPERACAO_FISCAL_BENEFICIO IS NOT NULL", codigo).First() > 0;
            if (!existe)
                return false;
            _contexto.Execute($"DELETE FROM {complementares} WHERE {chave} = @codigo", codigo);
            _contexto.Execute(
                $"INSERT INTO {complementares} ({chave}, CD_ITEM, CD_OPERACAO, DT_CADASTRO, DT_ATUALIZACAO, AL_COMPLEMENTAR, VL_BASE_COMPLEMENTAR, VL_COMPLEMENTAR, CD_MATERIAL, DS_DESCRICAO_COMPLEMENTAR) " +
                $"SELECT I.{chave}, ROW_NUMBER() OVER (ORDER BY I.CD_ITEM), C.CD_OPERACAO_FISCAL_BENEFICIO, GETDATE(), GETDATE(), ISNULL(I.AL_ICMS, 0), I.VL_TOTAL, ROUND(I.VL_TOTAL * ISNULL(I.AL_ICMS, 0) / 100, 2), " +
                $"I.CD_MATERIAL, O.DS_OPERACAO_FISCAL FROM {itens} I INNER JOIN TBL_CME C ON C.CD_CME = I.CD_CME LEFT JOIN TBL_OPERACAO_FISCAL O ON O.CD_OPERACAO_FISCAL = C.CD_OPERACAO_FISCAL_BENEFICIO " +
                $"WHERE I.{chave} = @codigo AND C.CD_OPERACAO_FISCAL_BENEFICIO IS NOT NULL", codigo);
            return true;
        }
    }
}
