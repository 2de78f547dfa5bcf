/*
 * Reads the categories to send to the sales-force service and keeps their link rows, looked up by
 * category, company and branch. Inserts, updates and removals of those links go to the shared
 * BancoContextoBase, and each returns the context's int result.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;

namespace Mivorio.Empresarial.Repositorio.Estoque.Cadastros
{
    /// <summary>Product categories (TBL_CATEGORIA_MATERIAL) and their links to the sales-force service.</summary>
    public class CategoriaRepositorio
    {
        private readonly BancoContextoBase _contexto;

        public CategoriaRepositorio(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The categories marked for integration, parents before children by code.</summary>
        public List<Categoria> BuscarTodasCategoriasIntegracaoMercosMobile()
        {
            // Only the IntegrarEcommerce flag selects a category, and the order is by category
            // code alone.
            return _contexto.GetTable<Categoria>().Where(x => x.IntegrarEcommerce).OrderBy(x => x.CodigoCategoria).ToList();
        }

        public CategoriaMaterialIntegracoesApi BuscarCategoriaMaterialIntegracoesApi(int codigoCategoria, int codigoEmpresa, int codigoFilial)
        {
            // Null when the category has no link in that company and branch. When several match,
            // FirstOrDefault takes one of them with no order imposed.
            return _contexto.GetTable<CategoriaMaterialIntegracoesApi>()
                            .FirstOrDefault(x => x.CodigoCategoria == codigoCategoria && x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial);
        }

        public int InserirCategoriaMaterialIntegracoesApi(CategoriaMaterialIntegracoesApi categoria)
        {
            return _contexto.InserirOuAtualizarObjeto(categoria);
        }

        public int AtualizarCategoriaMaterialIntegracoesApi(CategoriaMaterialIntegracoesApi categoria)
        {
            return _contexto.Atualizar(categoria);
        }

        public int RemoverCategoriaMaterialIntegracoesApi(CategoriaMaterialIntegracoesApi categoria)
        {
            return _contexto.Deletar(categoria);
        }
    }
}
