/*
 * Runs the barcode catalogue client against a local fake API that each test starts and fills with
 * three products. The static ExecutarRequisicao is called either with a barcode or, with a null
 * barcode, with a description. Its answer is read through Results.Registros. Dispose stops the
 * server after every test.
 */
using System;
using System.Linq;
using CatalogoEanApi;
using Mivorio.CatalogoProdutoEan;
using Mivorio.CatalogoProdutoEan.Api;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Xunit;

namespace MivorioCatalogoProdutoEan.Tests
{
    public class CatalogoProdutoEanTests : IDisposable
    {
        readonly CatalogoEanApiServer api = new CatalogoEanApiServer();

        public CatalogoProdutoEanTests()
        {
            // UrlBase is static, so each test points it at its own server before registering
            // products or making requests.
            ApiRequest.UrlBase = api.BaseUrl;
            api.Cadastrar("7894900011517", "Refrigerante Cola 2L", "2202.10.00", "03.002.00", "Marca A", "Bebidas", "Refrigerantes", "LT");
            api.Cadastrar("7891000100103", "Leite Condensado 395g", "0402.99.00", "17.020.00", "Marca B", "Mercearia", "Doces", "UN");
            api.Cadastrar("7894900700015", "Refrigerante Cola Zero 350ml", "2202.99.00", "03.002.00", "Marca A", "Bebidas", "Refrigerantes", "UN");
        }

        /// <summary>
        /// Runs after each test; the server-down test also disposes the server earlier on its own.
        /// </summary>
        public void Dispose() => api.Dispose();

        // As frm_Materiais reads it: the first record of the answer for a barcode.
        [Fact]
        public void BuscaPorCodigoBarra_DevolveOProduto()
        {
            // The null-conditional chain turns a missing result at any level into null instead of
            // an exception.
            var produto = CatalogoProdutoEan<DadosCatalogoProdutoEan>.ExecutarRequisicao("7891000100103", null)?.Results?.Registros?.FirstOrDefault();

            Assert.NotNull(produto);
            Assert.Equal("Leite Condensado 395g", produto.NomeMaterial);
            Assert.Equal("0402.99.00", produto.NumeroNcm);
            Assert.Equal("17.020.00", produto.NumeroCest);
            // Brand, section and unit are read from nested objects of the record, not from flat
            // fields.
            Assert.Equal("Marca B", produto.Brands.NomeMarca);
            Assert.Equal("Doces", produto.Classifications.Sessions.NomeSessao);
            Assert.Equal("UN", produto.Grammages.MeasurementUnits);
        }

        [Fact]
        public void BuscaPorCodigoBarra_SemProduto_NaoDevolveRegistro()
        {
            // An unknown barcode gives no record rather than an error.
            var produto = CatalogoProdutoEan<DadosCatalogoProdutoEan>.ExecutarRequisicao("0000000000000", null)?.Results?.Registros?.FirstOrDefault();

            Assert.Null(produto);
        }

        // As frmPesquisaMaterialGs1 reads it: with no barcode the description is searched.
        [Fact]
        public void BuscaPorDescricao_DevolveOsProdutosQueACombinam()
        {
            // "cola" matches both soft drinks but not the condensed milk, and they come back in
            // the order they were registered.
            var registros = CatalogoProdutoEan<DadosCatalogoProdutoEan>.ExecutarRequisicao(null, "cola")?.Results?.Registros;

            Assert.Equal(new[] { "7894900011517", "7894900700015" }, registros.Select(r => r.CodigoBarra).ToArray());
        }

        [Fact]
        public void BuscaPorDescricao_ComEComercial_BuscaADescricaoInteira()
        {
            api.Cadastrar("7896000000018", "Doce de Leite & Coco 400g", "1704.90.20", "17.022.00", "Marca C", "Mercearia", "Doces", "UN");

            // The ampersand must reach the server as part of the term: only the whole phrase
            // matches, so the condensed milk, which also contains "Leite", is not returned.
            var registros = CatalogoProdutoEan<DadosCatalogoProdutoEan>.ExecutarRequisicao(null, "leite & coco")?.Results?.Registros;

            Assert.Equal(new[] { "7896000000018" }, registros.Select(r => r.CodigoBarra).ToArray());
        }

        [Fact]
        public void Busca_ServidorForaDoAr_LancaErro()
        {
            // With the server stopped the request fails, and any exception type is accepted.
            api.Dispose();

            Assert.ThrowsAny<Exception>(() => CatalogoProdutoEan<DadosCatalogoProdutoEan>.ExecutarRequisicao("7891000100103", null));
        }
    }
}
