using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The columns of these tables the invoicing and finance screens of 026 read through the search services.</summary>
    public partial class TipoDocumento
    {
        [Column("X_CONTRA_NOTA_PRODUTOR")]
        public bool ContraNotaProdutor { get; set; }
    }

    public partial class NotaFiscal
    {
        [Column("NR_FINALIDADE_NFE")]
        public int? NumeroFinalidadeNfe { get; set; }
    }

    public partial class FinanceiroConfiguracao
    {
        [Column("NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO")]
        public int NumeroCasasDecimaisPercentualCusto { get; set; }
    }
}

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos
{
    public partial class ConfiguracaoPedido
    {
        /// <summary>The order items screen takes items from a CSV file.</summary>
        [Column("X_IMPORTAR_ITENS_ARQUIVO_CSV")]
        public bool ImportarItensArquivoCsv { get; set; }
    }
}

namespace Mivorio.Empresarial.BD.Tabelas
{
    public partial class Entidade
    {
        [Column("X_FUNCIONARIO")]
        public bool Funcionario { get; set; }

        /// <summary>The supplier's withheld taxes come off the entry invoice's total.</summary>
        [Column("X_DESCONTAR_RETENCAO_FORNECEDOR_TOTAL_NF")]
        public bool DescontarRetencaoFornecedorTotalNota { get; set; }
    }

    public partial class NotaCompra
    {
        /// <summary>The purchase order the entry invoice was imported from, if any.</summary>
        [Column("CD_ORDEM_COMPRA")]
        public int? CodigoOrdemCompra { get; set; }
    }

    public partial class NotaCompraItens
    {
        [Column("VL_BASE_COFINS")]
        public decimal ValorBaseCofins { get; set; }
    }
}
