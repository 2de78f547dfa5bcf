using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro
{
    /// <summary>A service-order status (TBL_STATUS_ORDEM_SERVICO): whether items without stock are warned about in it.</summary>
    [Table("TBL_STATUS_ORDEM_SERVICO")]
    public class StatusOrdemServico
    {
        [Column("CD_STATUS"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("X_ALERTA_ESTOQUE")]
        public bool AlertaEstoque { get; set; }
    }
}
