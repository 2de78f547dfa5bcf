/*
 * Tests the registration, stock, finance and tax-base repositories and services against the shared
 * test database. Each test seeds rows with raw SQL and asserts what the code under test reads back
 * or writes. The constructor runs before every test: it prepares the fixture's database, completes
 * mapped tables, and creates or widens the extra tables the queries touch. It then truncates this
 * suite's own tables and deletes only codes 5300–5399 from the shared ones. Membership in the
 * database collection keeps these tests from running in parallel with other suites on the same
 * fixture.
 */
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.Empresarial.Enumerador;
using Mivorio.Empresarial.Negocios.Usuarios;
using Mivorio.Empresarial.Repositorio.Cadastros;
using Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa;
using Mivorio.Empresarial.Repositorio.Faturamentos;
using Mivorio.Empresarial.Repositorio.Financeiro;
using Mivorio.Empresarial.Repositorio.Materiais;
using Mivorio.Empresarial.Repositorio.Usuarios;
using Mivorio.Empresarial.Servico.RegrasImpostoServico;
using MivorioEmpresarial.Tests.BancoDados;
using Xunit;
using ConfiguracaoPedidoTabela = Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos.ConfiguracaoPedido;
using FilialRepositorio = Mivorio.Empresarial.Repositorio.FilialRepositorio.FilialRepositorio;

namespace MivorioEmpresarial.Tests.Servicos
{
    /// <summary>The registration, stock and finance repositories and the user's warehouse rights, on the test database.</summary>
    [Collection(BancoDadosColecao.Nome)]
    public class RepositoriosCadastrosTests
    {
        /// <summary>
        /// Taken once from ObterInstancia and handed to every repository here that takes a base
        /// repository; AlmoxarifadoRepositorio and the services are built without it.
        /// </summary>
        private static readonly IRepositorioBase Repositorio = RepositorioBaseEmpresarial.ObterInstancia;

        public RepositoriosCadastrosTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.CompletarColunas<Empresa>();
            BancoServicos.CompletarColunas<Filial>();
            // The order settings table is created with only its key and then completed from the
            // ConfiguracaoPedido mapping. A test below inserts CD_EMPRESA, CD_FILIAL and
            // DS_MOBILE_CHAVE_APLICACAO, which only that completion can add, so this CREATE must
            // come first.
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_CONFIGURACOES_PEDIDOS (CD_CONFIGURACAO INTEGER NOT NULL PRIMARY KEY)");
            BancoServicos.CompletarColunas<ConfiguracaoPedidoTabela>();
            // Every CREATE and ALTER uses IF NOT EXISTS, so repeating this before each test does
            // no harm. TRUNCATE empties the listed tables, which the tests seed freely.
            // TBL_MATERIAIS, TBL_ENDERECO_CIDADES and TBL_ENTIDADES are also used by other suites,
            // so they lose only codes 5300–5399.
            BancoServicos.Executar(@"
ALTER TABLE TBL_EMPRESAS ADD COLUMN IF NOT EXISTS X_USA_CONTROLE_LOTES BOOLEAN, ADD COLUMN IF NOT EXISTS NR_METODO_GERAR_OBS_LEI_TRANSPARENCIA INTEGER;
ALTER TABLE TBL_EMPRESAS_FILIAIS ADD COLUMN IF NOT EXISTS X_NOME_VENDA_MATERIAIS BOOLEAN;
CREATE TABLE IF NOT EXISTS TBL_EMPRESAS_FILIAIS_METAS_COMISSAO (CD_META SERIAL PRIMARY KEY, CD_FILIAL INTEGER);
CREATE TABLE IF NOT EXISTS TBL_USUARIOS_ACESSOS_ALMOXARIFADO (CD_CODUSUARIO INTEGER NOT NULL, CD_ALMOXARIFADO INTEGER NOT NULL);
CREATE TABLE IF NOT EXISTS TBL_MATERIAIS_ALMOXARIFADO (CD_ALMOXARIFADO INTEGER NOT NULL PRIMARY KEY, DS_ALMOXARIFADO VARCHAR(100), CD_EMPRESA INTEGER, CD_FILIAL INTEGER);
CREATE TABLE IF NOT EXISTS TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO (CD_MATERIAL INTEGER NOT NULL, CD_ALMOXARIFADO INTEGER NOT NULL, NR_ESTOQUE NUMERIC(18,4));
CREATE TABLE IF NOT EXISTS TBL_MATERIAIS_ESTOQUE (CD_MATERIAL INTEGER NOT NULL, CD_EMPRESA INTEGER, CD_FILIAL INTEGER, NR_ESTOQUE NUMERIC(18,4));
CREATE TABLE IF NOT EXISTS TBL_MATERIAIS_ESTOQUE_LOTES (CD_MATERIAL INTEGER NOT NULL, CD_LOTE INTEGER, CD_EMPRESA INTEGER, CD_FILIAL INTEGER, NR_ENTRADA NUMERIC(18,4), NR_SAIDA NUMERIC(18,4));
ALTER TABLE TBL_MATERIAIS ADD COLUMN IF NOT EXISTS DS_MATERIAL VARCHAR(200);
ALTER TABLE TBL_ENTIDADES ADD COLUMN IF NOT EXISTS DS_NOME VARCHAR(100), ADD COLUMN IF NOT EXISTS NR_CPFCNPJ VARCHAR(20), ADD COLUMN IF NOT EXISTS NR_CPFCNPJSEM_FORMATACAO VARCHAR(20),
    ADD COLUMN IF NOT EXISTS DS_ENDERECO VARCHAR(100), ADD COLUMN IF NOT EXISTS NR_ENDERECO INTEGER, ADD COLUMN IF NOT EXISTS DS_COMPLEMENTO VARCHAR(100), ADD COLUMN IF NOT EXISTS DS_BAIRRO VARCHAR(100),
    ADD COLUMN IF NOT EXISTS DS_CEP VARCHAR(10), ADD COLUMN IF NOT EXISTS DS_TELEFONE VARCHAR(20), ADD COLUMN IF NOT EXISTS CD_CIDADE INTEGER, ADD COLUMN IF NOT EXISTS CD_CLASSIFICACAO INTEGER;
ALTER TABLE TBL_ENDERECO_CIDADES ADD COLUMN IF NOT EXISTS DS_CIDADE VARCHAR(100), ADD COLUMN IF NOT EXISTS DS_UF VARCHAR(2);
CREATE TABLE IF NOT EXISTS TBL_ENTIDADES_ENDERECO_ENTREGA (CD_ENTIDADE INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL, DS_ENDERECO VARCHAR(100), NR_ENDERECO INTEGER, DS_COMPLEMENTO VARCHAR(100), DS_BAIRRO VARCHAR(100));
CREATE TABLE IF NOT EXISTS TBL_ENTIDADES_CLASSIFICACAO (CD_CLASSIFICACAO INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_ENTIDADES_CLASSIFICACAO ADD COLUMN IF NOT EXISTS DS_CLASSIFICACAO VARCHAR(100);
CREATE TABLE IF NOT EXISTS TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA (CD_ENTIDADE INTEGER NOT NULL, CD_CLASSIFICACAO INTEGER NOT NULL);
ALTER TABLE TBL_FINANCEIRO_CONFIGURACOES ADD COLUMN IF NOT EXISTS NR_MODO_CONFERENCIA_CAIXA INTEGER;
CREATE TABLE IF NOT EXISTS TBL_FINANCEIRO_CARTEIRA (CD_CARTEIRA INTEGER NOT NULL PRIMARY KEY, DS_CARTEIRA VARCHAR(100));
ALTER TABLE TBL_FINANCEIRO_CARTEIRA ADD COLUMN IF NOT EXISTS X_EXIBIR_ABERTURA_FECHAMENTO_CAIXA BOOLEAN;
CREATE TABLE IF NOT EXISTS TBL_TECLAS_USUARIO (CD_ID SERIAL PRIMARY KEY, CD_USUARIO INTEGER NOT NULL, CD_NOVO INTEGER, CD_EDITAR INTEGER, CD_EXCLUIR INTEGER, CD_PESQUISAR INTEGER,
    CD_IMPRIMIR INTEGER, CD_SALVAR INTEGER, CD_CANCELAR INTEGER, CD_AJUDA INTEGER, CD_INFOTAB INTEGER, CD_SAIR INTEGER, CD_CAMPO_PESQ INTEGER);
CREATE TABLE IF NOT EXISTS TBL_FINANCEIRO_HISTORICO_CAIXA (CD_CODIGO SERIAL PRIMARY KEY, CD_USUARIO INTEGER NOT NULL, DT_ABERTURA TIMESTAMP NOT NULL, DT_FECHAMENTO TIMESTAMP,
    VL_ABERTURA NUMERIC(18,2) NOT NULL DEFAULT 0, VL_FECHAMENTO NUMERIC(18,2) NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS TBL_PEDIDOS_SERVICOS (CD_PEDIDO INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL, VL_TOTAL NUMERIC(18,2),
    VL_BASE_PIS NUMERIC(18,2), VL_BASE_COFINS NUMERIC(18,2), VL_BASE_IRRF NUMERIC(18,2), VL_BASE_CSLL NUMERIC(18,2), VL_BASE_INSS NUMERIC(18,2));
TRUNCATE TBL_EMPRESAS_FILIAIS_METAS_COMISSAO, TBL_USUARIOS_ACESSOS_ALMOXARIFADO, TBL_MATERIAIS_ALMOXARIFADO, TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO, TBL_MATERIAIS_ESTOQUE,
    TBL_MATERIAIS_ESTOQUE_LOTES, TBL_ENTIDADES_ENDERECO_ENTREGA, TBL_ENTIDADES_CLASSIFICACAO, TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA, TBL_FINANCEIRO_CARTEIRA, TBL_TECLAS_USUARIO,
    TBL_PEDIDOS_SERVICOS, TBL_CONFIGURACOES_PEDIDOS, TBL_FINANCEIRO_HISTORICO_CAIXA;
DELETE FROM TBL_MATERIAIS WHERE CD_MATERIAL BETWEEN 5300 AND 5399;
DELETE FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE BETWEEN 5300 AND 5399;
DELETE FROM TBL_ENTIDADES WHERE CD_ENTIDADE BETWEEN 5300 AND 5399;");
        }

        /// <summary>
        /// Grant rows restrict a user to the listed warehouses; a user with no rows at all is not
        /// restricted.
        /// </summary>
        [Fact]
        public void UsuarioSemAlmoxarifadosConcedidosNaoERestringido()
        {
            BancoServicos.Executar("INSERT INTO TBL_USUARIOS_ACESSOS_ALMOXARIFADO (CD_CODUSUARIO, CD_ALMOXARIFADO) VALUES (7, 12), (7, 3)");

            var restrito = new UsuarioServico(7);
            // Inserted as 12 then 3, the codes are expected back in ascending order, 3 then 12.
            Assert.Equal(new[] { 3, 12 }, restrito.RetornarCodigoAlmoxarifadoPermitidos());
            Assert.True(restrito.ValidarPermissaoAlmoxarifado(12));
            // Warehouse 4 has no grant row for user 7, so the restricted user is refused.
            Assert.False(restrito.ValidarPermissaoAlmoxarifado(4));

            var livre = new UsuarioServico(8);
            Assert.Empty(livre.RetornarCodigoAlmoxarifadoPermitidos());
            // User 8 has no grant rows, so the empty list means no restriction, and warehouse 4,
            // refused to user 7, is accepted.
            Assert.True(livre.ValidarPermissaoAlmoxarifado(4));
        }

        [Fact]
        public void EstoquesDoMaterialPorFilialAlmoxarifadoELote()
        {
            // Material 5301: warehouses 1 and 2 belong to company 1, branch 1 and hold 5 and 40;
            // warehouse 3 sits in branch 2 with 90. Branch stock is 45 in branch 1 and 90 in
            // branch 2. Lot 77 has 30 in and 12 out, and lot 78 has 9 in.
            BancoServicos.Executar(@"
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, DS_MATERIAL) VALUES (5301, 'PARAFUSO');
INSERT INTO TBL_MATERIAIS_ALMOXARIFADO VALUES (1, 'CENTRAL', 1, 1), (2, 'LOJA', 1, 1), (3, 'OUTRA FILIAL', 1, 2);
INSERT INTO TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO VALUES (5301, 1, 5), (5301, 2, 40), (5301, 3, 90);
INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (5301, 1, 1, 45), (5301, 1, 2, 90);
INSERT INTO TBL_MATERIAIS_ESTOQUE_LOTES VALUES (5301, 77, 1, 1, 30, 0), (5301, 77, 1, 1, 0, 12), (5301, 78, 1, 1, 9, 0);");
            var materiais = new MaterialRepositorio(Repositorio);
            var almoxarifados = new AlmoxarifadoRepositorio();

            // The branch's warehouse holding most of the material; none in a branch that has no stock of it.
            Assert.Equal(2, almoxarifados.OterAlmoxarifadoPadraoMaterial(Codigo_Material: 5301, Codigo_Vendedor: 0, Codigo_Empresa: 1, Codigo_Filial: 1));
            // No warehouse is seeded for branch 9, so 0 comes back.
            Assert.Equal(0, almoxarifados.OterAlmoxarifadoPadraoMaterial(5301, 0, 1, 9));

            // 45 is branch 1's row in TBL_MATERIAIS_ESTOQUE and also 5 + 40 over its warehouses;
            // branch 2's 90 is left out either way.
            Assert.Equal(45m, materiais.BuscarQuantidadeDisponivel(5301, 1, 1));
            // Lot 77 nets 30 in minus 12 out = 18; lot 78's 9 units are not added.
            Assert.Equal(18m, materiais.ObterNumeroEstoqueLote(5301, 77, 1, 1));
            // The second argument selects warehouse 2: its 40 units come back together with the
            // material's description from TBL_MATERIAIS.
            var estoque = materiais.ObterNumeroEstoqueMaterial(5301, 2);
            Assert.Equal((40m, "PARAFUSO"), (estoque.NumeroEstoque, estoque.DescricaoMaterial));
            // Warehouse 9 has no stock row for the material, so the result is null rather than a
            // zero quantity.
            Assert.Null(materiais.ObterNumeroEstoqueMaterial(5301, 9));
            Assert.Equal("LOJA", materiais.BuscarAlmoxarifado(2).Descricao);
        }

        [Fact]
        public void EntidadePorCpfCnpjComSuaCidadeEnderecosEClassificacoes()
        {
            // Entity 5301 carries its CPF/CNPJ both formatted and unformatted, classification 4,
            // two delivery addresses, and two extra classifications inserted as 5 then 4. Entity
            // 5302 has no addresses and a NULL classification.
            BancoServicos.Executar(@"
INSERT INTO TBL_ENDERECO_CIDADES (CD_CIDADE, DS_CIDADE, DS_UF) VALUES (5301, 'PORTO ALEGRE', 'RS');
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, DS_NOME, NR_CPFCNPJ, NR_CPFCNPJSEM_FORMATACAO, CD_CIDADE, CD_CLASSIFICACAO)
    VALUES (5301, 'COMERCIAL SUL', '12.345.678/0001-95', '12345678000195', 5301, 4), (5302, 'OUTRA', '98.765.432/0001-10', '98765432000110', 5301, NULL);
INSERT INTO TBL_ENTIDADES_ENDERECO_ENTREGA VALUES (5301, 1, 'RUA A', 10, NULL, 'CENTRO'), (5301, 2, 'AV. B', NULL, 'SALA 3', 'SUL');
INSERT INTO TBL_ENTIDADES_CLASSIFICACAO VALUES (4, 'VAREJO'), (5, 'ATACADO');
INSERT INTO TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA VALUES (5301, 5), (5301, 4);");
            var repositorio = new EntidadeRepositorio(Repositorio);

            var entidade = repositorio.ObterEntidadeCpfCnpj("12345678000195");
            Assert.Equal(5301, entidade.Codigo);
            // The formatted number finds the same entity as the digits-only one.
            Assert.Equal(5301, repositorio.ObterEntidadeCpfCnpj("12.345.678/0001-95").Codigo);
            Assert.Null(repositorio.ObterEntidadeCpfCnpj("11111111000111"));
            Assert.Equal(4, repositorio.ObterEntidade(5301).CodigoClassificacao);
            // The entity's city code, 5301, leads to the seeded city and its UF.
            Assert.Equal("RS", repositorio.ObterCidade(entidade.CodigoCidade).UF);

            // Each address joins street, number, complement and district with ", " and leaves out
            // NULL parts: item 1 lacks a complement, item 2 a number.
            Assert.Equal(new[] { "RUA A, 10, CENTRO", "AV. B, SALA 3, SUL" }, repositorio.ObterEnderecoEntrega(5301).Select(e => e.DescricaoEndereco));
            // An entity without delivery addresses yields an empty sequence, not null.
            Assert.Empty(repositorio.ObterEnderecoEntrega(5302));
            // Rows inserted as 5 then 4 are expected in classification order, 4 then 5, each with
            // its description taken from TBL_ENTIDADES_CLASSIFICACAO.
            Assert.Equal(new[] { (5301, 4, "VAREJO"), (5301, 5, "ATACADO") },
                repositorio.ObterMultiplasClassificacoes().Select(c => (c.CodigoCliente, c.CodigoClassificacao, c.DescricaoClassificacao)));
        }

        [Fact]
        public void EmpresaFilialEConfiguracoesDaFilial()
        {
            // Company 1 uses lot control and method 1; company 2 uses neither. Both branches
            // belong to company 1, and branch 2's sales-name flag is NULL. Financial settings
            // exist only for branch 1, and user 7 has only three keys set.
            BancoServicos.Executar(@"
INSERT INTO TBL_EMPRESAS (CD_EMPRESA, X_USA_CONTROLE_LOTES, NR_METODO_GERAR_OBS_LEI_TRANSPARENCIA) VALUES (1, TRUE, 1), (2, FALSE, NULL);
INSERT INTO TBL_EMPRESAS_FILIAIS (CD_FILIAL, CD_EMPRESA, CD_ENTIDADE, DS_FILIAL, X_NOME_VENDA_MATERIAIS) VALUES (1, 1, 1, 'MATRIZ', TRUE), (2, 1, 1, 'LOJA', NULL);
INSERT INTO TBL_FINANCEIRO_CONFIGURACOES (CD_EMPRESA, CD_FILIAL, NR_METODO_RECALCULAR_PARCELAS, NR_MODO_CONFERENCIA_CAIXA) VALUES (1, 1, 1, 0);
INSERT INTO TBL_FINANCEIRO_CARTEIRA VALUES (4, 'COBRANÇA');
INSERT INTO TBL_CONFIGURACOES_PEDIDOS (CD_CONFIGURACAO, CD_EMPRESA, CD_FILIAL, DS_MOBILE_CHAVE_APLICACAO) VALUES (1, 1, 1, 'CHAVE');
INSERT INTO TBL_TECLAS_USUARIO (CD_USUARIO, CD_NOVO, CD_SALVAR, CD_CAMPO_PESQ) VALUES (7, 113, 119, 114);");

            var empresas = new EmpresaRepositorio(Repositorio);
            Assert.True(empresas.ObterEmpresa(1).UsaControleLotes);
            Assert.Equal(1, empresas.ObterEmpresa(1).MetodoGerarObservacaoLeiTransparencia);
            Assert.False(empresas.ObterEmpresa(2).UsaControleLotes);
            Assert.Null(empresas.ObterEmpresa(3));

            var filiais = new FilialRepositorio(Repositorio);
            // Arguments are company then branch: company 1, branch 2 is 'LOJA', while company 2
            // has no branch 2 and gives null.
            Assert.Equal("LOJA", filiais.ObterFilial(1, 2).Descricao);
            Assert.Null(filiais.ObterFilial(2, 2));
            Assert.True(filiais.BuscarValidacaoNomeVendaProdutoNfe(1));
            // Branch 2's flag is NULL in the seed, and the expected result is false.
            Assert.False(filiais.BuscarValidacaoNomeVendaProdutoNfe(2));
            // The count covers every row of the goal table, whatever its branch: 0 after the
            // truncate, and 2 once branches 1 and 2 get a row each.
            Assert.Equal(0, filiais.BuscarQuantidadeMetasComissaoFiliais());
            BancoServicos.Executar("INSERT INTO TBL_EMPRESAS_FILIAIS_METAS_COMISSAO (CD_FILIAL) VALUES (1), (2)");
            Assert.Equal(2, filiais.BuscarQuantidadeMetasComissaoFiliais());

            var financeiro = new FinanceiroRepositorio(Repositorio);
            var configuracao = financeiro.ObterConfiguracao(1, 1);
            // A stored mode of 0 is read as ModoConferenciaCaixa.NaoUtiliza, alongside
            // recalculation method 1.
            Assert.Equal((1, ModoConferenciaCaixa.NaoUtiliza), (configuracao.CodigoMetodoRecalculoParcelas, configuracao.ModoConferenciaCaixa));
            Assert.Null(financeiro.ObterConfiguracao(1, 2));
            Assert.Equal("COBRANÇA", financeiro.ObterCarteira(4).Descricao);

            // Order settings are looked up by company and branch; branch 2 has no row and gives
            // null.
            Assert.Equal("CHAVE", new FaturamentoRepositorio(Repositorio).ObterConfiguracoesPedido(1, 1).MobileChaveAplicacao);
            Assert.Null(new FaturamentoRepositorio(Repositorio).ObterConfiguracoesPedido(1, 2));

            var teclas = new UsuarioRepositorio(Repositorio).ObterTeclasConfiguracao(7);
            // Only CD_NOVO, CD_SALVAR and CD_CAMPO_PESQ were set, and they surface as TeclaNovo,
            // TeclaSalvar and TeclaCampoPesquisar; user 8 has no key row and gets null.
            Assert.Equal((113, 119, 114), (teclas.TeclaNovo, teclas.TeclaSalvar, teclas.TeclaCampoPesquisar));
            Assert.Null(new UsuarioRepositorio(Repositorio).ObterTeclasConfiguracao(8));
        }

        [Fact]
        public void BasesDosImpostosDosServicosSaoOTotalDoItem()
        {
            // Order 7101 has items 1 (300) and 2 (120.5), and order 7102 has one item of 80; every
            // base column starts NULL.
            BancoServicos.Executar("INSERT INTO TBL_PEDIDOS_SERVICOS (CD_PEDIDO, CD_ITEM, VL_TOTAL) VALUES (7101, 1, 300), (7101, 2, 120.5), (7102, 1, 80)");

            // Given order 7101 and item 2, only that item's bases are written.
            new LancamentoImpostoServico(TipoLancamentoImpostoServico.Pedido).GerarBaseCalculoImpostosServicos(7101, 2);
            // With no item number, the order's items are processed, here 7102's single item.
            new LancamentoImpostoServico(TipoLancamentoImpostoServico.Pedido).GerarBaseCalculoImpostosServicos(7102);

            using (var contexto = new BancoContexto())
            {
                var bases = contexto.ExecutarComando<decimal?>("SELECT VL_BASE_INSS FROM TBL_PEDIDOS_SERVICOS ORDER BY CD_PEDIDO, CD_ITEM").ToArray();
                // Sorted by order and item: 7101/1 keeps NULL because it was not targeted, 7101/2
                // gets its total of 120.5, and 7102/1 gets 80.
                Assert.Equal(new decimal?[] { null, 120.5m, 80m }, bases);
                // All five bases of 7102 equal the item total, so 5 × 80 = 400; any base left NULL
                // would make the sum NULL.
                Assert.Equal(400m, contexto.ExecutarComando<decimal>("SELECT VL_BASE_PIS + VL_BASE_COFINS + VL_BASE_IRRF + VL_BASE_CSLL + VL_BASE_INSS FROM TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = 7102").Single());
            }
        }

        [Fact]
        public void CaixaAbreComOValorDoUltimoFechamentoEFicaEmAbertoAteFechar()
        {
            // User 7 has two closed registers, the later one opening at 120 and closing at 150;
            // user 8's closing of 999 must not leak into user 7's figures.
            BancoServicos.Executar(@"INSERT INTO TBL_FINANCEIRO_HISTORICO_CAIXA (CD_USUARIO, DT_ABERTURA, DT_FECHAMENTO, VL_ABERTURA, VL_FECHAMENTO) VALUES
    (7, '2026-03-01 08:00', '2026-03-01 18:00', 0, 120), (7, '2026-03-02 08:00', '2026-03-02 18:00', 120, 150), (8, '2026-03-02 08:00', '2026-03-02 18:00', 0, 999);");
            var financeiro = new FinanceiroRepositorio(Repositorio);
            // Every register of user 7 has a closing date, and 0 stands for no open register.
            Assert.Equal(0, financeiro.ObterCodigoCaixaEmAberto(7));
            // Asked with 0 as the second argument while nothing is open, no history is returned.
            Assert.Null(financeiro.ObterHistoricoCaixa(new Mivorio.Empresarial.Entities.Usuarios.Usuario { Codigo = 7 }, 0));

            // Read before the insert below, so it reflects user 7's latest closing, 150, and not
            // the earlier 120 or user 8's 999.
            var abertura = financeiro.ObterValorAberturaCaixa(7);
            // The new register has no closing date, so it is the open one; its generated code is
            // returned and matched below.
            var codigo = financeiro.CadastrarEntidade(new Mivorio.Empresarial.Entities.Financeiro.HistoricoCaixa
            {
                CodigoUsuario = 7, DataAbertura = new System.DateTime(2026, 3, 3, 8, 0, 0), ValorAbertura = abertura
            });

            Assert.Equal(150m, abertura);
            Assert.Equal(0m, financeiro.ObterValorAberturaCaixa(9));
            Assert.Equal(codigo, financeiro.ObterCodigoCaixaEmAberto(7));
            // Without the second argument, the user's open register comes back, carrying the 150
            // it was opened with.
            var aberto = financeiro.ObterHistoricoCaixa(new Mivorio.Empresarial.Entities.Usuarios.Usuario { Codigo = 7 });
            Assert.Equal(150m, aberto.ValorAbertura);

            aberto.DataFechamento = new System.DateTime(2026, 3, 3, 18, 0, 0);
            aberto.ValorFechamento = 175m;
            // The closing date and value are set on the loaded entity and persisted through
            // AtualizarEntidade.
            financeiro.AtualizarEntidade(aberto);
            // Once closed, user 7 has no open register again, and the next opening value becomes
            // this closing's 175.
            Assert.Equal(0, financeiro.ObterCodigoCaixaEmAberto(7));
            Assert.Equal(175m, financeiro.ObterValorAberturaCaixa(7));
        }
    }
}
