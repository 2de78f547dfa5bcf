using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD.Tabelas.Materiais;

namespace Mivorio.Empresarial.Repositorio.Estoque.Cadastros
{
    public partial class BuscaMaterialServico
    {
        /// <summary>
        /// The product as the sales simulator fills it (SEL_MATERIAIS of the branch): description, unit, margins (its own and its subgroup's),
        /// the branch's fixed expenses for the markup (TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP.PR_DESPESAS_FIXAS), its tax grid and taxes; null when none.
        /// </summary>
        public DadosMaterial BuscarDadosMateriaisSimuladorVenda(int codigoMaterial, int codigoFilial)
        {
            return _contexto.Query<DadosMaterial>(
                "SELECT M.DS_MATERIAL AS DescricaoMaterial, M.DS_ABREVIATURA AS DescricaoAbreviatura, " +
                "ISNULL((SELECT TOP 1 C.PR_DESPESAS_FIXAS FROM TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP C WHERE C.CD_FILIAL = @filial), 0) AS PorcentagemDespesaAlocadaMarkup, " +
                "M.CD_GRADE_TRIBUTARIA AS CodigoGradeTributaria, M.DS_GRADE_TRIBUTARIA AS DescricaoGradeTributaria, ISNULL(M.NR_LUCRO_ESTIMADO, 0) AS NumeroLucroEstimado, " +
                "ISNULL(M.NR_LUCRO_ESTIMADO_SUBGRUPO, 0) AS NumeroLucroEstimadoSubgrupo, ISNULL(M.NR_LUCRO_MINIMO_ESTIMADO, 0) AS NumeroLucroMinimoEstimado, " +
                "ISNULL(M.NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO, 0) AS NumeroLucroMinimoEstimadoSubgrupo, ISNULL(M.VL_VENDA, 0) AS ValorVenda, ISNULL(M.AL_ICMS_DENTRO_UF, 0) AS AliquotaIcmsDentroUf, " +
                "ISNULL(M.NR_PERCENTUAL_RED_ICMS, 0) AS NumeroPercentualRedIcms, ISNULL(M.NR_MARGEM_SITUACAO_TRIBUTARIA, 0) AS NumeroMargemSituacaoTributaria, " +
                "ISNULL(M.PR_REDUCAO_ST, 0) AS PorcentagemReducaoSt, ISNULL(M.AL_IPI, 0) AS AliquotaIpi FROM DBO.SEL_MATERIAIS M WHERE M.CD_MATERIAL = @material AND M.CD_FILIAL = @filial",
                new DataParameter("material", codigoMaterial), new DataParameter("filial", codigoFilial)).FirstOrDefault();
        }
    }
}
