using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento.OrdemServico
{
    /// <summary>The service-order settings of a branch (TBL_CONFIGURACOES_ORDEM_SERVICO).</summary>
    [Table("TBL_CONFIGURACOES_ORDEM_SERVICO")]
    public class ConfiguracaoOrdemServico
    {
        [Column("CD_CONFIGURACAO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>True when finishing an order sets its delivery date to the server's date.</summary>
        [Column("X_CALCULAR_ESTOQUE_DATA_ENTREGA")]
        public bool CalcularEstoqueDataEntrega { get; set; }
    }
}
