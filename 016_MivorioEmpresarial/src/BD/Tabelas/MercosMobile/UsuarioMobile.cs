using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Salesperson of the sales-force service linked to a user of a branch (TBL_USUARIOS_MOBILE_API).</summary>
    [Table("TBL_USUARIOS_MOBILE_API")]
    public class UsuarioMobile
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_MOBILE_API")]
        public int CodigoMobileApi { get; set; }

        /// <summary>When the link was made; the database stamps it on insert.</summary>
        [Column("DT_INTEGRACAO", SkipOnInsert = true, SkipOnUpdate = true)]
        public DateTime DataIntegracao { get; set; }

        [NotColumn]
        public string NomeUsuario { get; set; }
        /// <summary>The linked user's code, for BuscarUsuarioServico.BuscarUsuarioId.</summary>
        [NotColumn]
        public int CodigoEntidade => CodigoUsuario;
    }
}
