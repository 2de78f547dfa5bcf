using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento.Cadastros
{
    /// <summary>A purpose of an outgoing document (TBL_FINALIDADE_SAIDA, frm_FinalidadeSaida), as the fiscal reports filter by it.</summary>
    [Table("TBL_FINALIDADE_SAIDA")]
    public class FinalidadeSaida
    {
        [Column("CD_FINALIDADE_SAIDA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_FINALIDADE_SAIDA")]
        public string Nome { get; set; }
    }

    /// <summary>A kind of access (TBL_TIPO_ACESSOS, frm_TipoAcesso), as the fiscal reports filter by it.</summary>
    [Table("TBL_TIPO_ACESSOS")]
    public class TipoAcesso
    {
        [Column("CD_TIPO_ACESSO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_TIPO_ACESSO")]
        public string Nome { get; set; }
    }
}
