/*
 * Public entry point that looks up a product by barcode or description and returns it deserialized
 * as T.
 */
using Newtonsoft.Json;
using Mivorio.CatalogoProdutoEan.Api;
using Mivorio.CatalogoProdutoEan.Services;

namespace Mivorio.CatalogoProdutoEan
{
    public static class CatalogoProdutoEan<T> where T : class
    {
        public static T ExecutarRequisicao(string codigoBarra, string descricao) => 
            Service.BuscarProdutoByCodigoBarra<T>(codigoBarra, descricao);
    }
}
