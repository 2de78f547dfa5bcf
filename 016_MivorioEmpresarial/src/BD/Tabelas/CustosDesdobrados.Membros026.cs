using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The management account a cost split line is charged to (TBL_CUSTOS_DESDOBRADOS.CD_CONTA_GERENCIAL).</summary>
    public partial class CustosDesdobrados
    {
        [Column("CD_CONTA_GERENCIAL")]
        public int? CodigoContaGerencial { get; set; }
    }
}
