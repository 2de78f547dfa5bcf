/*
 * Looks up a product's tax grid item for an order or an invoice. Buscar picks the document table
 * and its key column from the payment origin. It follows the document's customer through city to
 * state, then matches the product's grid on that state and on the document's branch. It returns
 * null when the origin has no table or nothing matches.
 */
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The tax grid (TBL_GRADE_TRIBUTARIA_ITENS) item of a product for a document: the one of the
    /// product's grid for the state of the document's customer and the document's branch.
    /// </summary>
    public class BuscaGradeTributariaServico
    {
        /// <summary>
        /// Every query runs on this caller-supplied context, which the class never disposes.
        /// </summary>
        private readonly BancoContextoBase _contexto;
        private readonly OrigemPagamento _origem;
        private readonly int _codigoLancamento;
        private readonly int? _codigoItem;

        public BuscaGradeTributariaServico(BancoContextoBase contexto, OrigemPagamento origem, int codigoLancamento, int? codigoItem)
        {
            _contexto = contexto;
            _origem = origem;
            _codigoLancamento = codigoLancamento;
            _codigoItem = codigoItem;
        }

        /// <summary>The grid item for the product, or null when the product has none for the customer's state.</summary>
        public DadosGradeTributaria Buscar(int codigoMaterial)
        {
            // A null table means an origin this class has no document table for, so it returns
            // null without querying, just as when no grid item exists.
            var documento = TabelaDocumento();
            if (documento == null)
                return null;

            // The material is joined by the parameter and not by a document column, so rows depend
            // only on the document, state and branch match. The CME is a LEFT JOIN, so a grid item
            // without a CME still returns, with a null description. If several grid items match,
            // FirstOrDefault keeps the first.
            var sql = "SELECT GI.CD_CME_SAIDA AS CodigoCmeSaida, CME.DS_CME AS DescricaoCmeSaida, GI.NR_ALIQUOTA_ICMS AS AliquotaIcms, " +
                      "GI.NR_ALIQUOTA_ICMS_SUBSTITUTO AS AliquotaIcmsSubstituto, GI.NR_MARGEM_SITUACAO_TRIBUTARIA AS MargemSituacaoTributaria, " +
                      "GI.NR_PERCENTUAL_RED_ICMS AS PercentualReducaoIcms, GI.NR_PERCENTUAL_RED_ICMSST AS PercentualReducaoIcmsSt, GI.DS_OBSERVACOES AS Observacoes " +
                      $"FROM {documento} D " +
                      "INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = D.CD_ENTIDADE " +
                      "INNER JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE " +
                      "INNER JOIN TBL_ENDERECO_ESTADOS UF ON UF.DS_UF = C.DS_UF " +
                      "INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = @material " +
                      "INNER JOIN TBL_GRADE_TRIBUTARIA_ITENS GI ON GI.CD_GRADE = M.CD_GRADE_TRIBUTARIA AND GI.CD_ESTADO = UF.CD_ESTADO AND GI.CD_FILIAL = D.CD_FILIAL " +
                      "LEFT JOIN TBL_CME CME ON CME.CD_CME = GI.CD_CME_SAIDA " +
                      $"WHERE D.{ChaveDocumento()} = @lancamento";
            return _contexto.Consultar<DadosGradeTributaria>(sql, new DataParameter("material", codigoMaterial), new DataParameter("lancamento", _codigoLancamento)).FirstOrDefault();
        }

        /// <summary>
        /// Pedido maps to TBL_PEDIDOS, and the three invoice-like origins share
        /// TBL_NOTAS_FATURAMENTO; any other origin yields null.
        /// </summary>
        private string TabelaDocumento()
        {
            switch (_origem)
            {
                case OrigemPagamento.Pedido: return "TBL_PEDIDOS";
                case OrigemPagamento.NotaFiscal:
                case OrigemPagamento.Faturamento:
                case OrigemPagamento.VendaDuplicata: return "TBL_NOTAS_FATURAMENTO";
                default: return null;
            }
        }

        /// <summary>
        /// This must stay in step with TabelaDocumento. Pedido is keyed by CD_PEDIDO and every
        /// other origin by CD_LANCAMENTO, which is only used when TabelaDocumento returned a table.
        /// </summary>
        private string ChaveDocumento()
        {
            return _origem == OrigemPagamento.Pedido ? "CD_PEDIDO" : "CD_LANCAMENTO";
        }
    }
}
