using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    public partial class NaturezaMaterial
    {
        /// <summary>
        /// Whether an entry of this operation reprices the item by its markup. 026 reads the flag from TBL_CME.X_CALC_PRECO_VENDA_MARKUP
        /// (this class maps TBL_NATUREZA_ESTOQUE), so it is not mapped here: whoever loads the entry note's items fills it (False otherwise).
        /// </summary>
        [NotColumn]
        public bool CalcularPrecoVendaMarkup { get; set; }
    }
}
