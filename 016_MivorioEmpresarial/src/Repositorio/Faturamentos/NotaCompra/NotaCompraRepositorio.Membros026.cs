using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Compras;
using Mivorio.Empresarial.Entities.Faturamento.NotaCompra;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
{
    /// <summary>The purchase settings, the saved grid layouts and the entry items the entry screens read and write.</summary>
    public partial class NotaCompraRepositorio
    {
        /// <summary>The branch's purchase settings (TBL_CONFIGURACOES_COMPRAS), or null.</summary>
        public ConfiguracoesCompras ObterConfiguracoesCompras(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracoesCompras>().FirstOrDefault(c => c.CodigoEmpresa == codigoEmpresa && c.CodigoFilial == codigoFilial);
        }

        /// <summary>The saved grid columns (TBL_CONFIGURACOES_PESQUISAS) that match the caller's condition.</summary>
        public List<ConfiguracaoPesquisa> ObterConfiguracoesPesquisa(string condicao)
        {
            return _repositorio.BuscarTodosPorQueryGerador<ConfiguracaoPesquisa>(condicao).ToList();
        }

        /// <summary>The first row of T's table that matches the caller's condition, or null.</summary>
        public T ObterEntidade<T>(string condicao)
        {
            return _repositorio.BuscarPorQueryGerador<T>(condicao);
        }

        /// <summary>Inserts the row of a mapped entity; returns its new identity.</summary>
        public int CadastrarEntidade<T>(T entidade) where T : class
        {
            using (var contexto = new BancoContexto())
                return contexto.InserirERetornarId(entidade);
        }

        /// <summary>Deletes the row of a mapped entity by its key.</summary>
        public int ExcluirEntidade<T>(T entidade) where T : class
        {
            using (var contexto = new BancoContexto())
                return contexto.Deletar(entidade);
        }

        /// <summary>Removes the entry's item (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS) of that product.</summary>
        public void RemoverItemNotaEntrada(int codigoEntrada, int codigoItem, int codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("DELETE FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = @entrada AND CD_ITEM = @item AND CD_MATERIAL = @material",
                    new DataParameter("entrada", codigoEntrada), new DataParameter("item", codigoItem), new DataParameter("material", codigoMaterial));
        }

        /// <summary>The serial numbers given to the entry's item (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE), one row each.</summary>
        public List<dynamic> ObterNotaFiscalEntradaItensNumeroSerie(int codigoEntrada, int codigoMaterial, int codigoItem)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<dynamic>("SELECT * FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE WHERE CD_ENTRADA = @entrada AND CD_MATERIAL = @material AND CD_ITEM_NF = @item",
                    new DataParameter("entrada", codigoEntrada), new DataParameter("material", codigoMaterial), new DataParameter("item", codigoItem));
        }
    }
}
