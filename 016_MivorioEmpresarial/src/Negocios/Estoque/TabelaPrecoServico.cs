using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco;

namespace Mivorio.Empresarial.Negocios.Estoque
{
    /// <summary>The price-list service 026's sales simulator, invoicing report and invoice items build (TBL_TABELA_PRECOS).</summary>
    public class TabelaPrecoServico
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
    }
}
