using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque
{
    /// <summary>A named promotional campaign (TBL_MATERIAIS_PROMOCAO_NOME) the promotions of products are grouped under.</summary>
    [Table("TBL_MATERIAIS_PROMOCAO_NOME")]
    public class MaterialPromocaoNome
    {
        [Column("CD_NOME_PROMOCAO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("DS_NOME_PROMOCAO")]
        public string NomePromocao { get; set; }

        [Column("DT_VALIDADE")]
        public DateTime? DataValidade { get; set; }
    }
}
