using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>A department of the company (TBL_DEPARTAMENTOS) a purchase request is made for.</summary>
    [Table("TBL_DEPARTAMENTOS")]
    public class Departamento
    {
        [Column("CD_DEPARTAMENTO"), PrimaryKey]
        public int cdDepartamento { get; set; }

        [Column("DS_DEPARTAMENTO")]
        public string dsDepartamento { get; set; }
    }
}
