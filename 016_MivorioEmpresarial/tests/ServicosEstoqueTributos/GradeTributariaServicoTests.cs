/*
 * Checks that the tax grid service, built for a document origin and number, returns the material's
 * grid item that matches the state of the document's customer and the document's branch. It covers
 * both service orders and sales budgets. The constructor adds the columns and tables the lookup
 * reads and deletes codes 7600–7699 from each, so the seeded rows are the only ones in that range.
 */
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Negocios.Faturamento;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosEstoqueTributos
{
    [Collection(BancoDadosColecao.Nome)]
    public class GradeTributariaServicoTests
    {
        public GradeTributariaServicoTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            // Every CREATE and ALTER uses IF NOT EXISTS, so the constructor can repeat before each
            // test. The range deletes leave other suites' rows in the shared tables alone.
            BancoServicos.Executar(@"
ALTER TABLE TBL_ENDERECO_CIDADES ADD COLUMN IF NOT EXISTS DS_UF VARCHAR(2);
ALTER TABLE TBL_MATERIAIS ADD COLUMN IF NOT EXISTS CD_GRADE_TRIBUTARIA INTEGER;
CREATE TABLE IF NOT EXISTS TBL_ENDERECO_ESTADOS (CD_ESTADO INTEGER NOT NULL PRIMARY KEY, DS_UF VARCHAR(2));
CREATE TABLE IF NOT EXISTS TBL_GRADE_TRIBUTARIA_ITENS (CD_GRADE INTEGER, CD_ESTADO INTEGER, CD_FILIAL INTEGER, CD_CME_SAIDA INTEGER,
    NR_ALIQUOTA_ICMS NUMERIC(9,4), NR_ALIQUOTA_ICMS_SUBSTITUTO NUMERIC(9,4), NR_MARGEM_SITUACAO_TRIBUTARIA NUMERIC(9,4),
    NR_PERCENTUAL_RED_ICMS NUMERIC(9,4), NR_PERCENTUAL_RED_ICMSST NUMERIC(9,4), DS_OBSERVACOES VARCHAR(500));
CREATE TABLE IF NOT EXISTS TBL_ORDEM_SERVICO (CD_ORDEM INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_ORDEM_SERVICO ADD COLUMN IF NOT EXISTS CD_CLIENTE INTEGER, ADD COLUMN IF NOT EXISTS CD_FILIAL INTEGER;
CREATE TABLE IF NOT EXISTS TBL_ORCAMENTOS (CD_ORCAMENTO INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_ORCAMENTOS ADD COLUMN IF NOT EXISTS CD_ENTIDADE INTEGER, ADD COLUMN IF NOT EXISTS CD_FILIAL INTEGER;
DELETE FROM TBL_ENTIDADES WHERE CD_ENTIDADE BETWEEN 7600 AND 7699;
DELETE FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE BETWEEN 7600 AND 7699;
DELETE FROM TBL_ENDERECO_ESTADOS WHERE CD_ESTADO BETWEEN 7600 AND 7699;
DELETE FROM TBL_MATERIAIS WHERE CD_MATERIAL BETWEEN 7600 AND 7699;
DELETE FROM TBL_CME WHERE CD_CME BETWEEN 7600 AND 7699;
DELETE FROM TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_GRADE BETWEEN 7600 AND 7699;
DELETE FROM TBL_ORDEM_SERVICO WHERE CD_ORDEM BETWEEN 7600 AND 7699;
DELETE FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO BETWEEN 7600 AND 7699;");
        }

        [Fact]
        public void ItemDaGradeEDoEstadoDoClienteEDaFilialDoDocumento()
        {
            // Customer 7601 lives in RS, customer 7602 in SC; material 7601's grid has an item for RS in branch 1 and
            // for SC in branch 2.
            BancoServicos.Executar(@"
INSERT INTO TBL_ENDERECO_ESTADOS (CD_ESTADO, DS_UF) VALUES (7621, 'RS'), (7622, 'SC');
INSERT INTO TBL_ENDERECO_CIDADES (CD_CIDADE, DS_UF) VALUES (7601, 'RS'), (7602, 'SC');
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, CD_CIDADE) VALUES (7601, 7601), (7602, 7602);
INSERT INTO TBL_CME (CD_CME, DS_CME) VALUES (7601, 'VENDA');
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, CD_GRADE_TRIBUTARIA) VALUES (7601, 7601);
INSERT INTO TBL_GRADE_TRIBUTARIA_ITENS (CD_GRADE, CD_ESTADO, CD_FILIAL, CD_CME_SAIDA, NR_ALIQUOTA_ICMS, DS_OBSERVACOES) VALUES
    (7601, 7621, 1, 7601, 17, 'OBS RS'), (7601, 7622, 2, 7601, 12, 'OBS SC');
INSERT INTO TBL_ORDEM_SERVICO (CD_ORDEM, CD_CLIENTE, CD_FILIAL) VALUES (7601, 7601, 1), (7602, 7602, 1);
INSERT INTO TBL_ORCAMENTOS (CD_ORCAMENTO, CD_ENTIDADE, CD_FILIAL) VALUES (7601, 7602, 2);");

            // Service order 7601 names customer 7601, whose city is in RS, and branch 1. Cities
            // carry only a UF, so state 7621 is reached through 'RS', and the item for state 7621,
            // branch 1 is chosen.
            var ordem = new GradeTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, OrigemPagamento.OrdemServico, 7601).BuscarGradeTributariaItem(7601);
            Assert.Equal("OBS RS", ordem.Observacoes);
            Assert.Equal(17m, ordem.AliquotaIcms);
            // The exit CME's description is joined in from TBL_CME through CD_CME_SAIDA 7601.
            Assert.Equal("VENDA", ordem.DescricaoCmeSaida);

            // Budget 7601 takes its customer from CD_ENTIDADE (7602, in SC) and its branch (2), so
            // the SC item for branch 2 is chosen instead.
            var orcamento = new GradeTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, OrigemPagamento.OrcamentoVenda, 7601).BuscarGradeTributariaItem(7601);
            Assert.Equal("OBS SC", orcamento.Observacoes);

            // SC customer on a branch-1 order: the grid has no item for that pair.
            Assert.Null(new GradeTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, OrigemPagamento.OrdemServico, 7602).BuscarGradeTributariaItem(7601));
        }
    }
}
