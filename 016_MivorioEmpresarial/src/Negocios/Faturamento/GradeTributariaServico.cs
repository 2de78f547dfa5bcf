using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The tax grid item (TBL_GRADE_TRIBUTARIA_ITENS) of a product for a service order (TBL_ORDEM_SERVICO, its
    /// customer CD_CLIENTE) or a quote (TBL_ORCAMENTOS, its customer CD_ENTIDADE): the item of the product's grid
    /// for the customer's state and the document's branch. Orders and invoices go through BuscaGradeTributariaServico.
    /// </summary>
    public class GradeTributariaServico
    {
        private readonly OrigemPagamento _origem;
        private readonly int _codigoLancamento;

        public GradeTributariaServico(IRepositorioBase repositorio, OrigemPagamento origem, int codigoLancamento)
        {
            _origem = origem;
            _codigoLancamento = codigoLancamento;
        }

        /// <summary>The grid item for the product, or null when the product has none for the customer's state.</summary>
        public DadosGradeTributaria BuscarGradeTributariaItem(int codigoMaterial)
        {
            string tabela, chave, cliente;
            switch (_origem)
            {
                case OrigemPagamento.OrdemServico: tabela = "TBL_ORDEM_SERVICO"; chave = "CD_ORDEM"; cliente = "CD_CLIENTE"; break;
                case OrigemPagamento.OrcamentoVenda: tabela = "TBL_ORCAMENTOS"; chave = "CD_ORCAMENTO"; cliente = "CD_ENTIDADE"; break;
                default:
                    using (var contexto = new BancoContexto())
                        return new BuscaGradeTributariaServico(contexto, _origem, _codigoLancamento, null).Buscar(codigoMaterial);
            }

            var sql = "SELECT GI.CD_CME_SAIDA AS CodigoCmeSaida, CME.DS_CME AS DescricaoCmeSaida, GI.NR_ALIQUOTA_ICMS AS AliquotaIcms, " +
                      "GI.NR_ALIQUOTA_ICMS_SUBSTITUTO AS AliquotaIcmsSubstituto, GI.NR_MARGEM_SITUACAO_TRIBUTARIA AS MargemSituacaoTributaria, " +
                      "GI.NR_PERCENTUAL_RED_ICMS AS PercentualReducaoIcms, GI.NR_PERCENTUAL_RED_ICMSST AS PercentualReducaoIcmsSt, GI.DS_OBSERVACOES AS Observacoes " +
                      $"FROM {tabela} D " +
                      $"INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = D.{cliente} " +
                      "INNER JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE " +
                      "INNER JOIN TBL_ENDERECO_ESTADOS UF ON UF.DS_UF = C.DS_UF " +
                      "INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = @material " +
                      "INNER JOIN TBL_GRADE_TRIBUTARIA_ITENS GI ON GI.CD_GRADE = M.CD_GRADE_TRIBUTARIA AND GI.CD_ESTADO = UF.CD_ESTADO AND GI.CD_FILIAL = D.CD_FILIAL " +
                      "LEFT JOIN TBL_CME CME ON CME.CD_CME = GI.CD_CME_SAIDA " +
                      $"WHERE D.{chave} = @lancamento";
            using (var contexto = new BancoContexto())
                return contexto.Consultar<DadosGradeTributaria>(sql, new DataParameter("material", codigoMaterial), new DataParameter("lancamento", _codigoLancamento)).FirstOrDefault();
        }
    }
}
