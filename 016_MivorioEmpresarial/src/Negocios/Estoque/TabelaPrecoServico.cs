using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco;

namespace Mivorio.Empresarial.Negocios.Estoque
{
    /// <summary>The price-list service 026's sales simulator, invoicing report and invoice items build (TBL_TABELA_PRECOS).</summary>
    public partial class TabelaPrecoServico
    {
        private readonly IRepositorioBase _repositorio;

        public TabelaPrecoServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>The price list with that code (its description is shown beside the code), or null.</summary>
        public TabelaPreco ObterTabelaPreco(int codigoTabelaPreco)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TabelaPreco>().FirstOrDefault(t => t.Codigo == codigoTabelaPreco);
        }

        /// <summary>The price list's item for the material (TBL_TABELA_PRECOS_ITENS), or null.</summary>
        public TabelaPrecoItem ObterTabelaPrecoItem(int codigoTabelaPreco, int codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TabelaPrecoItem>().FirstOrDefault(i => i.CodigoTabelaPreco == codigoTabelaPreco && i.CodigoMaterial == codigoMaterial);
        }

        /// <summary>Writes the item back (by price list and material), as the sales simulator reprices it.</summary>
        public void AtualizarTabelaPrecoItem(TabelaPrecoItem item)
        {
            using (var contexto = new BancoContexto())
                contexto.Update(item);
        }

        /// <summary>Adds the material to the price list, as the sales simulator does for a material the list lacks.</summary>
        public void InserirTabelaPrecoItem(TabelaPrecoItem item)
        {
            using (var contexto = new BancoContexto())
                contexto.Insert(item);
        }
    }
}
