using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>The unit's flag the entry items read: quantities in it are whole numbers.</summary>
    public partial class MaterialUnidade
    {
        [Column("X_INTEIRA")]
        public bool Inteira { get; set; }

        /// <summary>How many of the base unit one of this unit holds.</summary>
        [Column("NR_FATOR_CONVERSAO")]
        public decimal? FatorConversao { get; set; }
    }
}
