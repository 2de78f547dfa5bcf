using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Compras
{
    /// <summary>
    /// A purchase order's item an entry note took in (TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA), as the NF-e import lists the
    /// orders already linked to another note: the due date, the item's value, the cost type and the cost centre are display
    /// data the service fills (not columns of this table).
    /// </summary>
    [Table("TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA")]
    public class OrdemCompraItemNotaFiscalEntrada
    {
        [Column("CD_LANCAMENTO_ENTRADA"), PrimaryKey(1)]
        public int CodigoLancamentoEntrada { get; set; }

        [Column("CD_ORDEM_COMPRA"), PrimaryKey(2)]
        public int CodigoOrdemCompra { get; set; }

        [Column("CD_ITEM"), PrimaryKey(3)]
        public int CodigoItem { get; set; }

        [NotColumn]
        public DateTime? DataVencimento { get; set; }

        [NotColumn]
        public decimal ValorItemOrdem { get; set; }

        [NotColumn]
        public ConfiguracaoTipoCustoRateio ConfiguracaoTipoCustoRateio { get; set; } = new ConfiguracaoTipoCustoRateio();

        [NotColumn]
        public CentroCusto CentroCusto { get; set; } = new CentroCusto();
    }

    /// <summary>The cost type an order's apportionment uses (code and description), as the linked-orders message shows it.</summary>
    public class ConfiguracaoTipoCustoRateio
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
    }

    /// <summary>A cost centre (TBL_CUSTOS_CENTRO_CUSTOS: CD_CENTRO_CUSTO, DS_CENTRO_CUSTO).</summary>
    [Table("TBL_CUSTOS_CENTRO_CUSTOS")]
    public class CentroCusto
    {
        [Column("CD_CENTRO_CUSTO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_CENTRO_CUSTO")]
        public string Descricao { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }
    }
}
