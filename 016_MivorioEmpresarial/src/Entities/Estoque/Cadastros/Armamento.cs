using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Estoque.Cadastros
{
    /// <summary>A firearm registration (TBL_ARMAMENTO) of a product; a product has at most one (BD.Tabelas.Armamento.Armamento).</summary>
    [Table("TBL_ARMAMENTO")]
    public class Armamento : Mivorio.Empresarial.BD.Tabelas.Armamento.Armamento
    {
    }
}
