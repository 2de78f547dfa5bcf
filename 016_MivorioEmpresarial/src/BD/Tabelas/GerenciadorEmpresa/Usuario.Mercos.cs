using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
{
    /// <summary>User (TBL_USUARIOS): the salesperson code in the sales-force service and the user's registration.</summary>
    public partial class Usuario
    {
        [Column("CD_MOBILE")]
        public int? CodigoMobile { get; set; }

        [Column("CD_ENTIDADE")]
        public int? CodigoEntidade { get; set; }
    }
}
