using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
{
    /// <summary>The user's purchase-order limit 026's credit authorisation reads (TBL_USUARIOS.VL_ORDEM_COMPRA).</summary>
    public partial class Usuario
    {
        [Column("VL_ORDEM_COMPRA")]
        public decimal? ValorOrdemCompra { get; set; }
    }
}
