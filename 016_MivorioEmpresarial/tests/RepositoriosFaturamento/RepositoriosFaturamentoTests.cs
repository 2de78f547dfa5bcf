/*
 * Exercises the invoicing, quotation, pickup-location and default-settings reads and writes
 * against the shared test database. The constructor first resets the service tables. It then
 * creates each table an entity reads and widens it to every mapped column, and only after that
 * runs Esquema. Each test inserts its own rows and checks what the repositories and services
 * return, including null or empty results for codes that have no row. Dispose removes the settings
 * row a test may insert and releases the context.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Filiais;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento.Outras_Notas;
using Mivorio.Empresarial.Repositorio.Faturamentos;
using Mivorio.Empresarial.Repositorio.Faturamentos.NotaVenda;
using Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos;
using Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas;
using Mivorio.Empresarial.Repositorio.Filiais;
using Mivorio.Empresarial.Repositorio.Padroes;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.RepositoriosFaturamento
{
    /// <summary>
    /// The invoicing, quotation, pickup-location and default-settings repositories 026's screens build, against
    /// the test database; this suite's rows use codes 4500-4599 (branch 45) and are cleared for each test.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class RepositoriosFaturamentoTests : IDisposable
    {
        /// <summary>
        /// Every statement is guarded with IF NOT EXISTS or filtered by this suite's codes, so it
        /// can run before each test. The defaults on the pickup-location audit columns let rows be
        /// inserted without them. TBL_CONFIGURACOES_PADRAO_SISTEMA is the one table emptied
        /// entirely, so the settings service finds no row until a test inserts one.
        /// </summary>
        private const string Esquema = @"
CREATE TABLE IF NOT EXISTS TBL_CONFIGURACOES_PADRAO_SISTEMA (CD_CONFIGURACAO INTEGER NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS TBL_FILIAIS_LOCAL_RETIRADA (CD_ID SERIAL PRIMARY KEY, CD_FILIAL INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL, DS_ENDERECO_RETIRADA VARCHAR(200));
ALTER TABLE TBL_FILIAIS_LOCAL_RETIRADA ADD COLUMN IF NOT EXISTS NR_NUMERO_RETIRADA INTEGER, ADD COLUMN IF NOT EXISTS DS_COMPLEMENTO_RETIRADA VARCHAR(100),
    ADD COLUMN IF NOT EXISTS DS_BAIRRO_RETIRADA VARCHAR(100), ADD COLUMN IF NOT EXISTS NR_CEP_RETIRADA VARCHAR(10), ADD COLUMN IF NOT EXISTS DS_LETRA_RETIRADA VARCHAR(10),
    ADD COLUMN IF NOT EXISTS CD_CIDADE_RETIRADA INTEGER, ADD COLUMN IF NOT EXISTS NR_IE_RETIRADA VARCHAR(20), ADD COLUMN IF NOT EXISTS NR_CPFCNPJ_RETIRADA VARCHAR(20),
    ADD COLUMN IF NOT EXISTS X_LOCAL_RETIRADA_PADRAO BOOLEAN NOT NULL DEFAULT FALSE, ADD COLUMN IF NOT EXISTS CD_USUARIO INTEGER NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS CD_USUARIOAT INTEGER NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS DT_CADASTRO TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP,
    ADD COLUMN IF NOT EXISTS DT_ATUALIZACAO TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP;
CREATE TABLE IF NOT EXISTS TBL_ENDERECO_CIDADES (CD_CIDADE INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_ENDERECO_CIDADES ADD COLUMN IF NOT EXISTS CD_ESTADO INTEGER;
CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL);
CREATE TABLE IF NOT EXISTS TBL_EMPRESAS_FILIAIS_SERIE_NOTAS (CD_SERIE INTEGER NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS TBL_ORCAMENTOS (CD_ORCAMENTO INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_ORCAMENTOS ADD COLUMN IF NOT EXISTS CD_FORMA_PAGAMENTO INTEGER, ADD COLUMN IF NOT EXISTS CD_STATUS_SITUACAO INTEGER;
CREATE TABLE IF NOT EXISTS TBL_ORCAMENTOS_ITENS (CD_ORCAMENTO INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL);
ALTER TABLE TBL_ORCAMENTOS_ITENS ADD COLUMN IF NOT EXISTS X_PROMOCAO INTEGER NOT NULL DEFAULT 0;
CREATE TABLE IF NOT EXISTS TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL);
CREATE TABLE IF NOT EXISTS TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_ID SERIAL PRIMARY KEY);
DELETE FROM TBL_CONFIGURACOES_PADRAO_SISTEMA;
DELETE FROM TBL_FILIAIS_LOCAL_RETIRADA WHERE CD_FILIAL = 45;
DELETE FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE BETWEEN 4500 AND 4599;
DELETE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO BETWEEN 4500 AND 4599;
DELETE FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO BETWEEN 4500 AND 4599;
DELETE FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE BETWEEN 4500 AND 4599;
DELETE FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO BETWEEN 4500 AND 4599;
DELETE FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO BETWEEN 4500 AND 4599;
DELETE FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA BETWEEN 4500 AND 4599;
DELETE FROM TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE WHERE CD_NOTA BETWEEN 4500 AND 4599;";

        /// <summary>
        /// One context per test instance, passed to the services each test builds and disposed in
        /// Dispose.
        /// </summary>
        private readonly BancoContexto _contexto = new BancoContexto();

        public RepositoriosFaturamentoTests(BancoDadosFixture banco)
        {
            // Has to run first: it clears the fixture and reruns servicos.sql, and the steps below
            // only add to what that leaves.
            BancoServicos.Preparar(banco);
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_ID SERIAL PRIMARY KEY)");
            BancoServicos.CompletarColunas<OutrasNotasItensNumeroSerie>();
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_CONFIGURACOES_PADRAO_SISTEMA (CD_CONFIGURACAO INTEGER NOT NULL PRIMARY KEY)");
            BancoServicos.CompletarColunas<ConfiguracoesPadraoSistema>();
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_ENDERECO_CIDADES (CD_CIDADE INTEGER NOT NULL PRIMARY KEY)");
            BancoServicos.CompletarColunas<Cidade>();
            // TBL_NOTAS_FATURAMENTO is created here rather than in Esquema, which only deletes
            // from it, so that delete has a table to act on.
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INTEGER NOT NULL PRIMARY KEY)");
            BancoServicos.CompletarColunas<NotaFiscal>();
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL)");
            BancoServicos.CompletarColunas<NotaFiscalItens>();
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_EMPRESAS_FILIAIS_SERIE_NOTAS (CD_SERIE INTEGER NOT NULL PRIMARY KEY)");
            BancoServicos.CompletarColunas<SerieNota>();
            // Runs last because its delete on TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE filters on
            // CD_NOTA, a column its own CREATE doesn't define, so it relies on the steps above
            // having added it.
            BancoServicos.Executar(Esquema);
        }

        public void Dispose()
        {
            // Only the row with code 45 is removed here; rows with codes 4500-4599 stay until
            // Esquema runs again at the next construction.
            BancoServicos.Executar("DELETE FROM TBL_CONFIGURACOES_PADRAO_SISTEMA WHERE CD_CONFIGURACAO = 45");
            _contexto.Dispose();
        }

        [Fact]
        public void ConfiguracaoPadraoSistema_LeALinhaDeConfiguracoes()
        {
            var servico = new BuscarConfiguracaoPadraoSistemaServico(_contexto);
            // Esquema has just emptied the settings table, so with no row the service returns null
            // rather than a default object.
            Assert.Null(servico.BuscarConfiguracaoPadraoSistema());

            // The two flags get opposite values, so each property is shown to read its own column
            // and not the other.
            BancoServicos.Executar("INSERT INTO TBL_CONFIGURACOES_PADRAO_SISTEMA (CD_CONFIGURACAO, X_RATEAR_DESCONTO_PRODUTO_PROMOCAO, X_ABRIR_DESDOBRAMENTO_CUSTO_IMPORTACAO_XML) VALUES (45, TRUE, FALSE)");

            var configuracao = servico.BuscarConfiguracaoPadraoSistema();
            Assert.True(configuracao.RatearDescontoProdutoPromocao);
            Assert.False(configuracao.AbrirDesdobramentoCustoImportacaoXml);
        }

        [Fact]
        public void LocalRetirada_GravaAtualizaEBuscaPorFilialEItem()
        {
            var repositorio = new LocalRetiradaRepositorio(_contexto);
            BancoServicos.Executar("INSERT INTO TBL_ENDERECO_CIDADES (CD_CIDADE, DS_UF) VALUES (4501, 'SC')");

            // A LocalRetirada with no Codigo set is inserted and its new code returned; a second
            // row for item 2 of the same branch gives the per-branch count below two rows to find.
            var codigo = repositorio.InserirAtualizarLocalRetirada(new LocalRetirada { CodigoFilial = 45, CodigoItem = 1, EnderecoRetirada = "Rua A" });
            repositorio.InserirAtualizarLocalRetirada(new LocalRetirada { CodigoFilial = 45, CodigoItem = 2, EnderecoRetirada = "Rua B" });

            var local = repositorio.BuscarLocalRetirada(45, 1).Single();
            Assert.Equal(codigo, local.Codigo);
            local.EnderecoRetirada = "Rua C";
            // Saving an object that already carries its Codigo updates that row and returns the
            // same code instead of inserting a third row, which the count of 2 below also
            // confirms.
            Assert.Equal(codigo, repositorio.InserirAtualizarLocalRetirada(local));

            Assert.Equal("Rua C", repositorio.BuscarLocalRetirada(45, 1).Single().EnderecoRetirada);
            // Branch 46 has no rows, so the lookup yields an empty collection, not null.
            Assert.Empty(repositorio.BuscarLocalRetirada(46, 1));
            Assert.Equal(2, repositorio.BuscarTodosLocaisRetiradaPorFilial(45).Count);
            // City 4501 was inserted with UF SC; code 4502 never was, so BuscarCidade returns
            // null.
            Assert.Equal("SC", repositorio.BuscarCidade(4501).Uf);
            Assert.Null(repositorio.BuscarCidade(4502));
        }

        [Fact]
        public void NotaVenda_LeANotaSeusItensESuaSerie()
        {
            // Note and series codes are crossed: note 4501 uses series 4502 and note 4502 uses
            // series 4501, so each assertion below shows which key a method looks up by. Item 4503
            // is inserted before 4502.
            BancoServicos.Executar(@"
INSERT INTO TBL_EMPRESAS_FILIAIS_SERIE_NOTAS (CD_SERIE, CD_SINTEGRA, DS_ESPECIE, DS_NOME_NOTA_VENDAS) VALUES (4501, 1, 'NFE', 'rel_Nota'), (4502, 7, 'NFS', 'rel_Rps');
INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_SERIE, NR_DOCUMENTO) VALUES (4501, 4502, '123'), (4502, 4501, '124');
INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS (CD_ITEM_ID, CD_LANCAMENTO, CD_ITEM) VALUES (4503, 4501, 2), (4502, 4501, 1), (4501, 4502, 1);");

            var repositorio = new NotaVendaRepositorio(RepositorioBaseEmpresarial.ObterInstancia);
            Assert.Equal("123", repositorio.ObterNotaVenda(4501).NumeroDocumento);
            Assert.Null(repositorio.ObterNotaVenda(4599));
            // Expects 4502 then 4503, the reverse of insertion order, so the items come back
            // ordered (here ascending both by Codigo and by item number); note 4502's item is left
            // out.
            Assert.Equal(new[] { 4502, 4503 }, repositorio.ObterNotaVendaItens(4501).Select(x => x.Codigo));

            var busca = new BuscaFaturamentoServico(_contexto);
            // ObterSerieNota takes a note code: note 4501 leads to series 4502, whose report name
            // is rel_Rps, and note 4502 leads to series 4501, species NFE; note 4599 doesn't
            // exist, so null.
            Assert.Equal("rel_Rps", busca.ObterSerieNota(4501).DescricaoNomeNotaVendas);
            Assert.Equal("NFE", busca.ObterSerieNota(4502).Especie);
            Assert.Null(busca.ObterSerieNota(4599));
            // ObterCodigoSintegraSerieNota takes the series code itself: 4502 gives series 4502's
            // Sintegra code 7, whereas following note 4502 would have given series 4501's code 1.
            Assert.Equal(7, busca.ObterCodigoSintegraSerieNota(4502).CodigoSintegra);
        }

        [Fact]
        public void Orcamento_LeOOrcamentoEOsItensEmPromocao()
        {
            BancoServicos.Executar(@"
INSERT INTO TBL_ORCAMENTOS (CD_ORCAMENTO, CD_FORMA_PAGAMENTO, CD_STATUS_SITUACAO) VALUES (4501, 3, 2);
INSERT INTO TBL_ORCAMENTOS_ITENS (CD_ORCAMENTO, CD_ITEM, X_PROMOCAO) VALUES (4501, 1, 1), (4501, 2, 0), (4501, 3, 1), (4502, 1, 1);");

            var orcamento = new BuscaOrcamentoServico(_contexto).ObterOrcamento(4501);
            Assert.Equal(4501, orcamento.Codigo);
            Assert.Equal(3, orcamento.CodigoFormaPagamento);
            Assert.Null(new BuscaOrcamentoServico(_contexto).ObterOrcamento(4599));

            // Only items of quotation 4501 with X_PROMOCAO = 1 come back, as strings: items 1 and
            // 3, not item 2 (flag 0) nor item 1 of quotation 4502.
            Assert.Equal(new[] { "1", "3" }, new OrcamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterItensEmPromocao(4501));
        }

        [Fact]
        public void OutrasNotas_ContaItensELidaComNumerosDeSerieDoItem()
        {
            BancoServicos.Executar(@"
INSERT INTO TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM) VALUES (4501, 1), (4501, 2), (4502, 1);
INSERT INTO TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_NOTA, CD_ITEM, CD_ITEM_NF, CD_MATERIAL, DS_NR_SERIE) VALUES
    (4501, 1, 1, 10, 'A1'), (4501, 2, 1, 10, 'A2'), (4501, 3, 2, 10, 'B1'), (4502, 1, 1, 10, 'C1');");

            var repositorio = new OutrasNotasRepositorio(RepositorioBaseEmpresarial.ObterInstancia);
            // Counts the item rows of note 4501 only, two of the three in
            // TBL_NOTAS_EMITIDAS_ITENS.
            Assert.Equal(2, repositorio.QuantidadeItens(4501));
            // Arguments are note, material and then the CD_ITEM_NF value: A1 and A2 both have
            // CD_ITEM_NF 1 though their CD_ITEM are 1 and 2, while B1 (CD_ITEM_NF 2) and C1 (note
            // 4502) are left out.
            Assert.Equal(new[] { "A1", "A2" }, repositorio.ObterOutrasNotasItensNumeroSerie(4501, 10, 1).Select(x => x.DescricaoNumeroSerie));

            // The removal takes note, item and then material, the last two in the opposite order
            // from the read; with item 1 it deletes both A1 and A2, so it too matches on
            // CD_ITEM_NF.
            repositorio.RemoverItensNumeroSerieOutrasNotas(4501, 1, 10);

            Assert.Empty(repositorio.ObterOutrasNotasItensNumeroSerie(4501, 10, 1));
            // B1, under item 2, and C1, under note 4502, survive, so the removal stays within one
            // note and one item.
            Assert.Single(repositorio.ObterOutrasNotasItensNumeroSerie(4501, 10, 2));
            Assert.Single(repositorio.ObterOutrasNotasItensNumeroSerie(4502, 10, 1));
        }
    }
}
