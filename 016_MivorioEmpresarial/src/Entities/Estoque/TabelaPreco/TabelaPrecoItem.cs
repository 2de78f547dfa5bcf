using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Estoque.TabelaPreco
{
    /// <summary>An item of a price table (TBL_TABELA_PRECOS_ITENS) under the name the price screens give it (BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItem).</summary>
    [Table("TBL_TABELA_PRECOS_ITENS")]
    public class TabelaPrecoItem : global::Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco.TabelaPrecoItem
    {
    }
}
