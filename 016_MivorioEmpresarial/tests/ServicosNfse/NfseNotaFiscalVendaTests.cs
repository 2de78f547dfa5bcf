/*
 * Runs five small services and repositories against company 47 rows that the constructor and each
 * test prepare. The constructor makes sure the NFS-e configuration and billing-note tables exist,
 * runs CompletarColunas for their types and adds DT_SAIDA and HR_SAIDA. It then clears rows left
 * by earlier runs and seeds note 4701 in branch 1 and note 4702 in branch 2; several tests rely on
 * that split to show that updates filter by branch. Each later test creates and clears its own
 * table in the same way, and Ler and StatusNfse read single note columns back for the assertions.
 */
using System;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Configuracoes;
using Mivorio.Empresarial.Negocios.Estoque;
using Mivorio.Empresarial.Negocios.Faturamento;
using Mivorio.Empresarial.Negocios.Faturamento.NotaVenda;
using Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas;
using Mivorio.Empresarial.Repositorio.Faturamentos;
using Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosNfse
{
    /// <summary>
    /// The NFS-e repository, the sales-invoice, other-notes and price-list services and the purchase-invoice repository 026's invoice screens build, against the test database;
    /// this suite's rows use company 47 and codes 4700-4799.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class NfseNotaFiscalVendaTests
    {
        public NfseNotaFiscalVendaTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            // The tables are created only when absent and keep rows between runs, hence the
            // deletes before every seed.
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_NFSE_CONFIGURACOES (CD_CONFIGURACAO SERIAL PRIMARY KEY)");
            BancoServicos.CompletarColunas<ConfiguracaoNfse>();
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INTEGER NOT NULL PRIMARY KEY)");
            BancoServicos.CompletarColunas<NotaFiscal>();
            BancoServicos.Executar(@"
ALTER TABLE TBL_NOTAS_FATURAMENTO ADD COLUMN IF NOT EXISTS DT_SAIDA TIMESTAMP, ADD COLUMN IF NOT EXISTS HR_SAIDA TIMESTAMP;
DELETE FROM TBL_NFSE_CONFIGURACOES WHERE CD_EMPRESA = 47;
DELETE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO BETWEEN 4700 AND 4799;
INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL) VALUES (4701, 47, 1), (4702, 47, 2);");
        }

        [Fact]
        public void Nfse_LeAConfiguracaoDaFilialEMarcaOStatusDaNota()
        {
            // Branch 1 gets UtilizaApi 3 and branch 2 gets 5, so reading 5 proves the branch-2 row
            // was chosen.
            BancoServicos.Executar("INSERT INTO TBL_NFSE_CONFIGURACOES (CD_EMPRESA, CD_FILIAL, CD_UTILIZA_API, NR_AMBIENTE) VALUES (47, 1, 3, 2), (47, 2, 5, 1)");
            var repositorio = new NfseRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            Assert.Equal(5, repositorio.BuscarConfiguracao(47, 2).UtilizaApi);
            // Branch 3 has no configuration, which gives null.
            Assert.Null(repositorio.BuscarConfiguracao(47, 3));

            // Note 4701 is in branch 1, so status 1 is written.
            repositorio.AtualizarStatusNota(4701, 47, 1, 1);
            // Note 4702 is in branch 2; asked under branch 1, the update misses it and its status
            // stays 0.
            repositorio.AtualizarStatusNota(4702, 47, 1, 4);
            Assert.Equal(1, StatusNfse(4701));
            Assert.Equal(0, StatusNfse(4702));
        }

        [Fact]
        public void NotaFiscalVenda_GravaDataEHoraDeSaidaSoNaNotaDaFilial()
        {
            using (var contexto = new BancoContexto())
            {
                // Taken one second before the call, which leaves slack for the HR_SAIDA comparison
                // below.
                var antes = DateTime.Now.AddSeconds(-1);
                var servico = new NotaFiscalVendaServico(RepositorioBaseEmpresarial.ObterInstancia, contexto);
                // Note 4701 matches branch 1 and gets today's date and the current time; note 4702
                // is in branch 2, so the second call leaves it untouched.
                servico.AtualizarDataHoraSaida(4701, 47, 1);
                servico.AtualizarDataHoraSaida(4702, 47, 1);

                Assert.Equal(DateTime.Today, Ler<DateTime?>(contexto, "DT_SAIDA", 4701));
                Assert.True(Ler<DateTime?>(contexto, "HR_SAIDA", 4701) >= antes);
                Assert.Null(Ler<DateTime?>(contexto, "HR_SAIDA", 4702));
            }
        }

        [Fact]
        public void TabelaPreco_LeATabelaPeloCodigo()
        {
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_TABELA_PRECOS (CD_TABELA_PRECO INTEGER NOT NULL PRIMARY KEY)");
            BancoServicos.CompletarColunas<TabelaPreco>();
            BancoServicos.Executar(@"DELETE FROM TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO BETWEEN 4700 AND 4799;
INSERT INTO TBL_TABELA_PRECOS (CD_TABELA_PRECO, CD_EMPRESA, DS_TABELA_PRECO) VALUES (4701, 47, 'Varejo'), (4702, 47, 'Atacado');");
            var servico = new TabelaPrecoServico(RepositorioBaseEmpresarial.ObterInstancia);

            // The lookup uses only CD_TABELA_PRECO; 4703 has no row and gives null.
            Assert.Equal("Atacado", servico.ObterTabelaPreco(4702).DescricaoTabelaPreco);
            Assert.Null(servico.ObterTabelaPreco(4703));
        }

        [Fact]
        public void NotaVenda_ContaOsItensAindaNaoConferidos()
        {
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL)");
            BancoServicos.CompletarColunas<NotaFiscalItens>();
            BancoServicos.Executar(@"DELETE FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO BETWEEN 4700 AND 4799;
INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS (CD_ITEM_ID, CD_LANCAMENTO, CD_ITEM, NR_QUANTIDADE, NR_QUANTIDADE_CONFERIDA) VALUES
(4701, 4701, 1, 10, 10), (4702, 4701, 2, 10, 4), (4703, 4701, 3, 2, NULL), (4704, 4702, 1, 5, 0);");
            var servico = new NotaVendaServico(RepositorioBaseEmpresarial.ObterInstancia);

            // Note 4701 has item 1 fully checked (10 of 10), item 2 partly checked (4 of 10) and
            // item 3 never checked (NULL), so 2 items remain; counting missing units would give 8,
            // so the result counts items.
            Assert.Equal(2m, servico.QuantidaProdutosAConferir(4701));
            // Note 4703 has no items, so the count is zero.
            Assert.Equal(0m, servico.QuantidaProdutosAConferir(4703));
        }

        [Fact]
        public void OutrasNotas_RetornaOCfopDoItemDaNota()
        {
            BancoServicos.Executar(@"CREATE TABLE IF NOT EXISTS TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL);
ALTER TABLE TBL_NOTAS_EMITIDAS_ITENS ADD COLUMN IF NOT EXISTS DS_CFOP VARCHAR(10);
DELETE FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA BETWEEN 4700 AND 4799;
INSERT INTO TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, DS_CFOP) VALUES (4701, 1, '5.102'), (4701, 2, '7.127'), (4702, 2, '3.211');");
            var servico = new OutrasNotasServico(RepositorioBaseEmpresarial.ObterInstancia);

            // The lookup matches both CD_NOTA and CD_ITEM: item 2 of note 4701 has '7.127', while
            // item 2 of note 4702 has '3.211'.
            Assert.Equal("7.127", servico.RetornaCfopDoItem(4701, 2));
            // Note 4701 has no item 3, which gives null.
            Assert.Null(servico.RetornaCfopDoItem(4701, 3));
        }

        [Fact]
        public void NotaCompra_ContaOsItensDaEntrada()
        {
            // This table is keyed on CD_ITEM, so the seed deletes by item code; CD_ENTRADA is
            // added when it is absent.
            BancoServicos.Executar(@"CREATE TABLE IF NOT EXISTS TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ITEM INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ADD COLUMN IF NOT EXISTS CD_ENTRADA INTEGER;
DELETE FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ITEM BETWEEN 4700 AND 4799;
INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA, CD_ITEM) VALUES (4701, 4701), (4701, 4702), (4702, 4703);");
            var repositorio = new NotaCompraRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            // Entry 4701 holds items 4701 and 4702; 4703 is only an item code, not an entry, so
            // its count is 0.
            Assert.Equal(2, repositorio.QuantidadeItens(4701));
            Assert.Equal(0, repositorio.QuantidadeItens(4703));
        }

        /// <summary>
        /// Opens its own context to read the status that NfseRepositorio wrote.
        /// </summary>
        private static int? StatusNfse(int lancamento)
        {
            using (var contexto = new BancoContexto())
                return Ler<int?>(contexto, "CD_STATUS_NFSE", lancamento);
        }

        /// <summary>
        /// Reads the first column of the first row for one note through the LinqToDB
        /// Execute&lt;T&gt;; the column name and the code are put straight into the SQL text.
        /// </summary>
        private static T Ler<T>(BancoContexto contexto, string coluna, int lancamento)
        {
            return contexto.Execute<T>($"SELECT {coluna} FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {lancamento}");
        }
    }
}
