/*
 * Adds the unit's description column to the unit mapping, next to its code and abbreviation.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>Unit (TBL_MATERIAIS_UNIDADE): its description.</summary>
    public partial class MaterialUnidade
    {
        [Column("DS_UNIDADE")]
        public string Descricao { get; set; }
    }
}
