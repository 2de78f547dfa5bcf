using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Finaceiro
{
    /// <summary>The purchase entry the payable was generated from (null for a payable typed by hand).</summary>
    public partial class TituloPagar
    {
        [Column("CD_ENTRADA_COMPRA")]
        public int? CodigoEntrada { get; set; }
    }
}
