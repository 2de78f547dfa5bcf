using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>A branch with its registration data (the view SEL_EMPRESAS_FILIAIS).</summary>
    [Table("SEL_EMPRESAS_FILIAIS")]
    public class FilialDadosFiscais
    {
        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("DS_FILIAL")]
        public string Descricao { get; set; }

        [Column("NR_CPFCNPJ")]
        public string NumeroCpfCnpj { get; set; }

        /// <summary>The IBGE (RAIS) code of the branch's city.</summary>
        [Column("CD_RAIS_FILIAL")]
        public int? CodigoRaisFilial { get; set; }
    }
}
