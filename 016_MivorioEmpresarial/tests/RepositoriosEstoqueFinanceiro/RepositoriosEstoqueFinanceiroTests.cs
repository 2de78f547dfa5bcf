/*
 * Runs three repository queries against tables the test creates on demand. They cover the
 * serial-number stock query of a material, the settlements of an advance after its transfer, and
 * the prescription counter update. The schema script runs before every test, and each test inserts
 * its own rows, calls a repository built on the shared RepositorioBaseEmpresarial instance and
 * checks the result.
 */
using System.Linq;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa;
using Mivorio.Empresarial.Repositorio.Estoque;
using Mivorio.Empresarial.Repositorio.Financeiro;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.RepositoriosEstoqueFinanceiro
{
    /// <summary>The serial-number stock search, the advance settlements and the prescription counter (codes 8500-8599, company 85).</summary>
    [Collection(BancoDadosColecao.Nome)]
    public class RepositoriosEstoqueFinanceiroTests
    {
        /// <summary>
        /// Each table is created with IF NOT EXISTS and then widened with ADD COLUMN IF NOT EXISTS,
        /// so the script works even if another test class already created the table with fewer
        /// columns. The closing DELETEs clear this class's codes and company 85.
        /// </summary>
        private const string Esquema = @"
CREATE TABLE IF NOT EXISTS TBL_MATERIAIS (CD_MATERIAL INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_MATERIAIS ADD COLUMN IF NOT EXISTS DS_MATERIAL VARCHAR(200), ADD COLUMN IF NOT EXISTS CD_UNIDADE INTEGER;
CREATE TABLE IF NOT EXISTS TBL_MATERIAIS_UNIDADE (CD_UNIDADE INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_MATERIAIS_UNIDADE ADD COLUMN IF NOT EXISTS DS_UNIDADE VARCHAR(20);
CREATE TABLE IF NOT EXISTS TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE (NR_SERIE VARCHAR(50), CD_EMPRESA INTEGER, CD_FILIAL INTEGER, CD_MATERIAL INTEGER,
    CD_ALMOXARIFADO INTEGER, NR_ENTRADA NUMERIC(18,4) NOT NULL DEFAULT 0, NR_SAIDA NUMERIC(18,4) NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS TBL_ENTIDADES_ADIANTAMENTOS (CD_ENTIDADE INTEGER, CD_EMPRESA INTEGER, CD_FILIAL INTEGER, CD_LCTO_CR INTEGER, CD_LCTO_CP INTEGER,
    CD_LCTO_TRANSFERENCIA INTEGER, DT_LANCAMENTO TIMESTAMP, VL_ENTRADA NUMERIC(18,2) NOT NULL DEFAULT 0, VL_SAIDA NUMERIC(18,2) NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS TBL_EMPRESAS_FILIAIS_RECEITAS_CREA (CD_RECEITA INTEGER NOT NULL PRIMARY KEY, CD_FILIAL INTEGER, CD_RESPONSAVEL INTEGER,
    DS_SERIE VARCHAR(10), NR_ART VARCHAR(20), NR_ULTIMA_RECEITA INTEGER NOT NULL DEFAULT 0, NR_ULTIMA_RECEITA_BLOCO INTEGER NOT NULL DEFAULT 0,
    X_ARTTRT BOOLEAN NOT NULL DEFAULT FALSE, DT_ANO_MES_BLOCO TIMESTAMP, X_INATIVA BOOLEAN NOT NULL DEFAULT FALSE);
DELETE FROM TBL_MATERIAIS WHERE CD_MATERIAL BETWEEN 8500 AND 8599;
DELETE FROM TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE BETWEEN 8500 AND 8599;
DELETE FROM TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE WHERE CD_EMPRESA = 85;
DELETE FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = 85;
DELETE FROM TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE CD_RECEITA BETWEEN 8500 AND 8599;";

        public RepositoriosEstoqueFinanceiroTests(BancoDadosFixture banco)
        {
            // This class uses the general BancoServicos preparation rather than the Regras026 one,
            // and the schema script runs after it.
            BancoServicos.Preparar(banco);
            BancoServicos.Executar(Esquema);
        }

        [Fact]
        public void PesquisaDeSeriesTrazSoAsComSaldoDoMaterialNaFilialEAlmoxarifado()
        {
            // The balance of a series is its entries minus its exits. A1 has 1, B2 has one entry
            // and one exit and nets 0, C3 has 1 in warehouse 2, and D4 sits in branch 2.
            BancoServicos.Executar(@"INSERT INTO TBL_MATERIAIS_UNIDADE (CD_UNIDADE, DS_UNIDADE) VALUES (8501, 'UN');
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, DS_MATERIAL, CD_UNIDADE) VALUES (8501, 'PISTOLA', 8501);
INSERT INTO TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE (NR_SERIE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ALMOXARIFADO, NR_ENTRADA, NR_SAIDA) VALUES
('A1', 85, 1, 8501, 1, 1, 0), ('B2', 85, 1, 8501, 1, 1, 0), ('B2', 85, 1, 8501, 1, 0, 1), ('C3', 85, 1, 8501, 2, 1, 0), ('D4', 85, 2, 8501, 1, 1, 0)");
            var repositorio = new EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            // Warehouse 0 covers every warehouse, so both A1 and C3 come back; B2 is left out for
            // its zero balance and D4 for its branch. The repository only builds the query text,
            // which BuscarTodosPorQuery runs here.
            var todas = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery<string>(repositorio.ObterQueryEstoqueNumeroSerieArmamento(8501, 0, 85, 1)).OrderBy(s => s);
            // Warehouse 1 narrows the result to A1.
            var almoxarifado = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery<string>(repositorio.ObterQueryEstoqueNumeroSerieArmamento(8501, 1, 85, 1));
            // The optional series argument keeps only C3, even with warehouse 0.
            var serie = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery<string>(repositorio.ObterQueryEstoqueNumeroSerieArmamento(8501, 0, 85, 1, "C3"));

            Assert.Equal(new[] { "A1", "C3" }, todas);
            Assert.Equal(new[] { "A1" }, almoxarifado);
            Assert.Equal(new[] { "C3" }, serie);
        }

        [Fact]
        public void BaixasDoAdiantamentoSaoAsLiquidacoesDaEntidadeDesdeATransferencia()
        {
            // Row 8510 is entity 8501's transfer, with an entry of 500. Settlement 8520
            // (receivable) is dated before it, and 8521 (receivable) and 8522 (payable) after it;
            // 8523 belongs to entity 8502.
            BancoServicos.Executar(@"INSERT INTO TBL_ENTIDADES_ADIANTAMENTOS (CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_LCTO_CR, CD_LCTO_CP, CD_LCTO_TRANSFERENCIA, DT_LANCAMENTO, VL_ENTRADA, VL_SAIDA) VALUES
(8501, 85, 1, NULL, NULL, 8510, '2024-03-10', 500, 0), (8501, 85, 1, 8520, NULL, NULL, '2024-03-01', 0, 50),
(8501, 85, 1, 8521, NULL, NULL, '2024-03-15', 0, 100), (8501, 85, 1, NULL, 8522, NULL, '2024-03-20', 0, 30), (8502, 85, 1, 8523, NULL, NULL, '2024-03-20', 0, 10)");
            var repositorio = new FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            // The result is 8521 and 8522: the entity's settlements from the transfer date on, by
            // their receivable or payable code. 8520 is skipped for coming earlier and 8523 for
            // belonging to another entity.
            var baixas = repositorio.BuscarBaixasAdiantamento(8501, 85, 1, 8510);

            Assert.Equal(new[] { 8521, 8522 }, baixas.Select(b => b.CodigoLancamentoBaixa));
            // The first settlement returned is 8521, the earlier of the two, and its settlement
            // date is that row's DT_LANCAMENTO.
            Assert.Equal(new System.DateTime(2024, 3, 15), baixas[0].DataLiquidacao);
        }

        [Fact]
        public void ContadorDeReceitasAvancaNoBlocoAtivoDoResponsavel()
        {
            // Rows 8501 and 8502 share branch 1 and responsible 8501, but only 8501 is active;
            // 8503 is in branch 2.
            BancoServicos.Executar(@"INSERT INTO TBL_EMPRESAS_FILIAIS_RECEITAS_CREA (CD_RECEITA, CD_FILIAL, CD_RESPONSAVEL, DS_SERIE, NR_ULTIMA_RECEITA, X_INATIVA) VALUES
(8501, 1, 8501, 'A', 7, FALSE), (8502, 1, 8501, 'B', 40, TRUE), (8503, 2, 8501, 'C', 3, FALSE)");
            var repositorio = new EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            // 8501 is both the active block's code and its responsible, so this call does not show
            // which of the two the argument is matched against.
            repositorio.AtualizarContadorReceituario(8501);
            var bloco = repositorio.ObterReceitasCreaConfiguracao(8501, 1);

            Assert.Equal("A", bloco.Serie);
            // The active block's counter moves from 7 to 8.
            Assert.Equal(8, bloco.NumeroUltimaReceita);
            // The inactive block keeps its counter at 40.
            Assert.Equal(40, RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery<int>("SELECT NR_ULTIMA_RECEITA FROM TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE CD_RECEITA = 8502"));
            // Nothing is returned for 8502 at branch 1.
            Assert.Null(repositorio.ObterReceitasCreaConfiguracao(8502, 1));
        }
    }
}
