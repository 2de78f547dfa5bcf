using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// A warehouse granted to a user (TBL_USUARIOS_ACESSOS_ALMOXARIFADO, the table UsuarioServico reads
    /// the grants from), as frm_Usuarios_Acessos lists and adds them.
    /// </summary>
    [Table("TBL_USUARIOS_ACESSOS_ALMOXARIFADO")]
    public class AcessosAlmoxarifado
    {
        [Column("CD_CODUSUARIO"), PrimaryKey(1)]
        public int CodigoUsuario { get; set; }

        [Column("CD_ALMOXARIFADO"), PrimaryKey(2)]
        public int CodigoAlmoxarifado { get; set; }

        /// <summary>Name of the warehouse, shown in the grid.</summary>
        [NotColumn]
        public string DescricaoAlmoxarifado { get; set; }

        /// <summary>Caption of the grid's delete button column.</summary>
        [NotColumn]
        public string TextoExlcuirAlmoxarifado { get; set; } = "Excluir";
    }

    /// <summary>A warehouse granted to a user group (TBL_USUARIOS_GRUPO_ACESSOS_ALMOXARIFADO, after the group grants of 026).</summary>
    [Table("TBL_USUARIOS_GRUPO_ACESSOS_ALMOXARIFADO")]
    public class AcessosGrupoAlmoxarifado
    {
        [Column("CD_GRUPO"), PrimaryKey(1)]
        public int CodigoGrupo { get; set; }

        [Column("CD_ALMOXARIFADO"), PrimaryKey(2)]
        public int CodigoAlmoxarifado { get; set; }

        [NotColumn]
        public string DescricaoAlmoxarifado { get; set; }
    }
}
