using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>A company (TBL_EMPRESAS) as the invoicing screens read its stock settings and the panels its name.</summary>
    [Table("TBL_EMPRESAS")]
    public class Empresa
    {
        [Column("CD_EMPRESA"), PrimaryKey]
        public int cdEmpresa { get; set; }

        [Column("DS_EMPRESA")]
        public string dsEmpresa { get; set; }

        [Column("X_USA_CONTROLE_ALMOXARIFADO")]
        public bool xUsaControleAlmoxarifado { get; set; }

        [Column("X_USA_CONTROLE_LOTES")]
        public bool xUsaControleLotes { get; set; }
    }

    /// <summary>A branch of a company (TBL_EMPRESAS_FILIAIS) as the screens show its name.</summary>
    [Table("TBL_EMPRESAS_FILIAIS")]
    public class EmpresaFilial
    {
        [Column("CD_EMPRESA"), PrimaryKey(0)]
        public int cdEmpresa { get; set; }

        [Column("CD_FILIAL"), PrimaryKey(1)]
        public int cdFilial { get; set; }

        [Column("DS_FILIAL")]
        public string dsFilial { get; set; }
    }
}
