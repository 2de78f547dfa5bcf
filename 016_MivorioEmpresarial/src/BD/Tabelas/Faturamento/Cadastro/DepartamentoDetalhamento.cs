using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro
{
    /// <summary>A department a user may work in (TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES), as the purchase order checks its department.</summary>
    [Table("TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES")]
    public class DepartamentoDetalhamento
    {
        [Column("CD_CODUSUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_DEPARTAMENTO")]
        public int CodigoDepartamento { get; set; }
    }
}
