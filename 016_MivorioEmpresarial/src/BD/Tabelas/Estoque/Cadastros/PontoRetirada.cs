using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>
    /// A pickup point of the company (TBL_PONTO_RETIRADA), where delivered goods are collected; it may move the
    /// stock automatically from a source branch (X_TRANSFERENCIA_AUTOMATICA, CD_FILIAL_ORIGEM_TRANSFERENCIA).
    /// </summary>
    [Table("TBL_PONTO_RETIRADA")]
    public class PontoRetirada
    {
        [Column("CD_LANCAMENTO"), PrimaryKey, Identity]
        public int CodigoLancamento { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("DS_DESCRICAO")]
        public string Descricao { get; set; }

        [Column("X_TRANSFERENCIA_AUTOMATICA")]
        public bool TransferenciaAutomatica { get; set; }

        [Column("CD_FILIAL_ORIGEM_TRANSFERENCIA")]
        public int? CodigoFilialOrigemTransferencia { get; set; }
    }
}
