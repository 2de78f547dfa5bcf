/*
 * Checks how ClassificacaoTributariaServico picks a material's nature of operation from the
 * customer's and the branch's states, and reads the tax classification linked to that nature.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Contabilidade;
using MivorioEmpresarial.Tests.BancoDados;
using Xunit;

namespace MivorioEmpresarial.Tests.Servicos
{
    [Collection(BancoDadosColecao.Nome)]
    public class ClassificacaoTributariaServicoTests
    {
        public ClassificacaoTributariaServicoTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            // Branch 1 (entity 5101) and customer 5102 in state 42; customer 5103 in state 35.
            BancoServicos.Executar(@"
INSERT INTO TBL_ENDERECO_CIDADES (CD_CIDADE, CD_ESTADO) VALUES (5101, 42), (5102, 35);
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, CD_CIDADE) VALUES (5101, 5101), (5102, 5101), (5103, 5102);
INSERT INTO TBL_EMPRESAS_FILIAIS (CD_FILIAL, CD_EMPRESA, DS_FILIAL, CD_ENTIDADE) VALUES (1, 7, 'Matriz', 5101);
INSERT INTO TBL_MATERIAIS_CME_EMPRESA (CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CME_DUF, CD_CME_FUF) VALUES (7, 1, 300, 5101, 5102);
INSERT INTO TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS (CD_ID, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA) VALUES (1, '000', '000001');
INSERT INTO TBL_CME (CD_CME, DS_CME, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS) VALUES (5101, 'VENDA DENTRO UF', 1), (5102, 'VENDA FORA UF', NULL);");
        }

        [Fact]
        public void NaturezaDoItemDaSuaClassificacao()
        {
            using (var contexto = new BancoContexto())
            {
                var servico = new ClassificacaoTributariaServico(contexto);

                // Customer 5102 is in state 42, like the branch's entity 5101, so material 300's
                // CD_CME_DUF value 5101 is chosen; its classification row gives CST 000.
                var natureza = servico.BuscarNaturezaServico(5102, 1, 300);
                Assert.Equal(5101, natureza);
                var classificacao = servico.ObterClassificacaoTributaria(natureza);
                Assert.Equal("000", classificacao.CodigoCstIbsCbs);
                Assert.Equal("000001", classificacao.CodigoClassificacaoTributaria);

                // Customer 5103 is in state 35, so the CD_CME_FUF value 5102 is returned; that
                // nature has no classification, hence the null.
                Assert.Equal(5102, servico.BuscarNaturezaServico(5103, 1, 300));
                Assert.Null(servico.ObterClassificacaoTributaria(5102));
                // Material 301 has no row for company 7, branch 1, so no nature is found.
                Assert.Null(servico.BuscarNaturezaServico(5102, 1, 301));
            }
        }
    }
}
