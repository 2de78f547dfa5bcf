/*
 * Runs repository queries and updates against rows each test inserts. Every test then reads the
 * result back either through the repository's return value or through fresh SQL via Valor. Each
 * test also inserts a row or code that must not match or must stay unchanged, so the assertions
 * show the filtering as well as the hit.
 */
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Repositorio.Cadastros;
using Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa;
using Mivorio.Empresarial.Repositorio.Faturamentos;
using Mivorio.Empresarial.Repositorio.Financeiro;
using Mivorio.Empresarial.Repositorio.Materiais;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Membros026
{
    [Collection(BancoDadosColecao.Nome)]
    public class RepositoriosMembros026Tests
    {
        public RepositoriosMembros026Tests(BancoDadosFixture banco)
        {
            BancoMembros026.Preparar(banco);
        }

        /// <summary>
        /// Opens a separate context, runs raw SQL and returns the first row's first value, which
        /// reads what the repository wrote. First throws when the query yields no row, so the
        /// queries here must match exactly one row.
        /// </summary>
        private static T Valor<T>(string sql)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<T>(sql).First();
        }

        [Fact]
        public void ConfiguracaoDeFaturamentoTrazOsAjustesDeLoteDaFilial()
        {
            // Branch 1 enables lot management with automatic lot search mode 2, branch 2 disables
            // it, and branch 3 has no row.
            BancoServicos.Executar(@"INSERT INTO TBL_NOTAS_FATURAMENTO_CONFIGURACOES (CD_EMPRESA, CD_FILIAL, X_UTILIZA_GERENCIAMENTO_LOTES, NR_BUSCAR_LOTE_AUTOMATICAMENTE)
VALUES (79, 1, TRUE, 2), (79, 2, FALSE, 0)");
            var repositorio = new FaturamentoRepositorio();

            var configuracao = repositorio.ObterConfiguracao(79, 1);

            Assert.True(configuracao.UtilizaGerenciamentoLotes);
            Assert.Equal(2, configuracao.BuscarLoteAutomaticamente);
            Assert.False(repositorio.ObterConfiguracao(79, 2).UtilizaGerenciamentoLotes);
            // A branch without a configuration row gives null rather than a default object.
            Assert.Null(repositorio.ObterConfiguracao(79, 3));
        }

        [Fact]
        public void ObservacaoDaNotaEPreenchidaOuAcrescentadaETextoVazioNadaMuda()
        {
            BancoServicos.Executar("INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, DS_OBS) VALUES (7901, NULL), (7902, 'Pedido 10')");
            var repositorio = new FaturamentoRepositorio();

            // Note 7901 starts with a NULL observation and note 7902 with text, so both the
            // fill-in and the append paths are exercised.
            repositorio.AtualizarObservacaoNota("Lei 12.741", 7901);
            repositorio.AtualizarObservacaoNota("Lei 12.741", 7902);
            // A whitespace-only text must leave the observation untouched, including no extra
            // separator.
            repositorio.AtualizarObservacaoNota("  ", 7902);

            Assert.Equal("Lei 12.741", Valor<string>("SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = 7901"));
            // The new text is appended after a single space: "Pedido 10" + " " + "Lei 12.741".
            Assert.Equal("Pedido 10 Lei 12.741", Valor<string>("SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = 7902"));
        }

        [Fact]
        public void QuantidadeDeItensContaSoOsDaNota()
        {
            BancoServicos.Executar("INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO, CD_ITEM) VALUES (7901, 1), (7901, 2), (7902, 1)");

            // Only items of posting 7901 count, so 2 of the three rows.
            Assert.Equal(2, new FaturamentoRepositorio().QuantidadeItens(7901));
            // A posting with no items gives 0, not null or an exception.
            Assert.Equal(0, new FaturamentoRepositorio().QuantidadeItens(7903));
        }

        [Fact]
        public void CodigoDoEstadoPelaSiglaEZeroQuandoDesconhecida()
        {
            BancoServicos.Executar("INSERT INTO TBL_ENDERECO_ESTADOS (CD_ESTADO, DS_UF) VALUES (7942, 'ZC')");
            var repositorio = new EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            Assert.Equal(7942, repositorio.BuscarCodigoUf("ZC"));
            // An unknown acronym returns 0 instead of throwing.
            Assert.Equal(0, repositorio.BuscarCodigoUf("ZZ"));
        }
        [Fact]
        public void DevolucaoDaNotaESoANotaConfirmadaQueAImportou()
        {
            // Invoice 7950 was imported by note 7901 with status 1, while 7951 was imported by
            // note 7902 with status 2.
            BancoServicos.Executar(@"INSERT INTO TBL_NOTAS_EMITIDAS (CD_NOTA, CD_STATUS, CD_NOTA_FATURAMENTO_IMPORTADA) VALUES
(7901, 1, 7950), (7902, 2, 7951), (7903, 2, 7952)");
            var repositorio = new FaturamentoRepositorio();

            // Only a note with status 2 counts, so 7950 yields 0 even though a note references it.
            Assert.Equal(0, repositorio.BuscarCodigoNotaImportada(7950));
            Assert.Equal(7902, repositorio.BuscarCodigoNotaImportada(7951));
        }

        [Fact]
        public void ComissaoDaTabelaDePrecoPrefereALinhaDeTodasAsFormasDePagamento()
        {
            BancoServicos.Executar(@"INSERT INTO SEL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO, CD_MATERIAL, CD_FORMA_PAGAMENTO, PR_COMISSAO) VALUES
(7901, 7901, 3, 7), (7901, 7901, NULL, 5), (7901, 7902, 3, 4)");
            var repositorio = new FaturamentoRepositorio();

            // Material 7901 has both a row for payment form 3 (7%) and a row with no form (5%),
            // and the row with no form wins.
            Assert.Equal(5m, repositorio.ObterValorComissaoTabelaPrecoItem(7901, 7901));
            // When only a form-specific row exists, as for material 7902, its 4% is used.
            Assert.Equal(4m, repositorio.ObterValorComissaoTabelaPrecoItem(7901, 7902));
            // A material with no row in the price table gives 0.
            Assert.Equal(0m, repositorio.ObterValorComissaoTabelaPrecoItem(7901, 7903));
        }

        [Fact]
        public void FormaPadraoDoEcommerceESoAMarcadaParaOTipo()
        {
            BancoServicos.Executar(@"INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO, X_PADRAO_ECOMMERCE, CD_FORMA_PAGAMENTO_ECOMMERCE) VALUES
(7901, FALSE, 7), (7902, TRUE, 7), (7903, TRUE, 8)");
            var repositorio = new FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            // Type 7 has two forms, and only 7902 carries the e-commerce default flag.
            Assert.Equal(7902, repositorio.ObterCodigoFormaPagamentoPadraoEcommerce(7));
            // A type with no flagged form returns 0.
            Assert.Equal(0, repositorio.ObterCodigoFormaPagamentoPadraoEcommerce(9));
        }

        [Fact]
        public void ExcluirOAgrupamentoLiberaSoAsParcelasQueEleReuniu()
        {
            BancoServicos.Executar(@"INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, NR_PARCELA, X_BOLETO_AGRUPADO, CD_LANCAMENTO_AGRUPADO) VALUES
(7901, 1, TRUE, 7990), (7902, 1, TRUE, 7990), (7903, 1, TRUE, 7991)");

            // Clears the grouping of the parcels gathered under posting 7990, which are those of
            // postings 7901 and 7902.
            new FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia).LimparAgrupamentosParcelasLancamentoOriginal(7990);

            // Both the grouped flag and the grouping reference must be reset on the freed parcels.
            Assert.Equal(0, Valor<int>("SELECT COUNT(*) FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO IN (7901, 7902) AND (X_BOLETO_AGRUPADO OR CD_LANCAMENTO_AGRUPADO IS NOT NULL)"));
            // A parcel of another grouping (7991) keeps its link.
            Assert.Equal(7991, Valor<int>("SELECT CD_LANCAMENTO_AGRUPADO FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = 7903"));
        }

        [Fact]
        public void CustoDeReposicaoVaiSoParaAsFichasQueCalculamPorReposicao()
        {
            BancoServicos.Executar(@"INSERT INTO TBL_MATERIAIS_FICHA_TECNICA (CD_MATERIAL, CD_MATERIAL_FICHA_TECNICA, CD_TIPO_CUSTO, VL_CUSTO) VALUES
(7901, 7950, '4', 1), (7902, 7950, '3', 1), (7903, 7951, '4', 1)");

            // Only rows whose technical sheet is 7950 and whose cost type is '4' take the new
            // cost.
            new MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).AtualizarValorReposicaoFichaTecnicaEntradas(12.5m, 7950);

            Assert.Equal(12.5m, Valor<decimal>("SELECT VL_CUSTO FROM TBL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = 7901"));
            // Same sheet but cost type '3', so the cost stays 1.
            Assert.Equal(1m, Valor<decimal>("SELECT VL_CUSTO FROM TBL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = 7902"));
            // Cost type '4' but sheet 7951, so the cost stays 1.
            Assert.Equal(1m, Valor<decimal>("SELECT VL_CUSTO FROM TBL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = 7903"));
        }

        [Fact]
        public void ClassificacaoEscolhidaFicaSoNaEntidade()
        {
            BancoServicos.Executar("INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, CD_CLASSIFICACAO) VALUES (7901, 1), (7902, 1)");

            // Sets classification 5 on entity 7901 only.
            new EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia).AtualizaClassificacaoEntidade(5, 7901);

            Assert.Equal(5, Valor<int>("SELECT CD_CLASSIFICACAO FROM TBL_ENTIDADES WHERE CD_ENTIDADE = 7901"));
            // Entity 7902 had the same starting classification and must keep it.
            Assert.Equal(1, Valor<int>("SELECT CD_CLASSIFICACAO FROM TBL_ENTIDADES WHERE CD_ENTIDADE = 7902"));
        }

        [Fact]
        public void ObservacaoDaGradeDoPedidoVemDoEstadoEDaClassificacaoDoCliente()
        {
            // Customer 7901 (state 7901, classification 2) orders materials 7901 and 7903 (grid 7901) and 7902 (grid 7902).
            BancoServicos.Executar(@"INSERT INTO TBL_ENDERECO_CIDADES (CD_CIDADE, CD_ESTADO) VALUES (7901, 7901);
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, CD_CIDADE, CD_CLASSIFICACAO) VALUES (7901, 7901, 2);
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, CD_GRADE_TRIBUTARIA) VALUES (7901, 7901), (7902, 7902), (7903, 7901);
INSERT INTO TBL_GRADE_TRIBUTARIA_ITENS (CD_GRADE, CD_ESTADO, CD_CLASSIFICACAO, DS_OBSERVACOES) VALUES
(7901, 7901, 2, 'ICMS diferido'), (7901, 7902, 2, 'Outro estado'), (7901, 7901, 3, 'Outra classificacao'), (7902, 7901, 2, 'Isento');
INSERT INTO TBL_PEDIDOS (CD_PEDIDO, CD_CLIENTE) VALUES (7901, 7901);
INSERT INTO TBL_PEDIDOS_ITENS (CD_PEDIDO, CD_ITEM, CD_MATERIAL) VALUES (7901, 1, 7901), (7901, 2, 7902), (7901, 3, 7903)");

            // Takes order 7901. The text comes from each item's material grid at the row for the
            // customer's state (7901) and classification (2).
            var observacao = new MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterObservacaoGradeTributaria(7901);

            // Materials 7901 and 7903 share grid 7901, whose matching row is "ICMS diferido", and
            // 7902's grid gives "Isento". The rows for another state or classification are
            // ignored, and the shared grid's text appears once, with the texts joined by ", ".
            Assert.Equal("ICMS diferido, Isento", observacao);
        }
    }
}
