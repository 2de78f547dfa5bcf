using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The flags of a document type (TBL_TIPO_DOCUMENTOS) the note screens read, as the document type screen writes them.</summary>
    public partial class TipoDocumento
    {
        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        [Column("CD_SERIE_NF")]
        public int? CodigoSeriaNota { get; set; }

        [Column("X_GERA_FIN_CP")]
        public bool GerarFinanceiroContasPagar { get; set; }

        [Column("X_GERA_FIN_CR")]
        public bool GerarFinanceiroContasReceber { get; set; }

        [Column("X_GERA_NOTA_VENDA_PRODUTO_INDUSTRIALIZADO")]
        public bool GeraNotaVendaProdutoIndustrializado { get; set; }

        [Column("X_SOMA_FRETE_ADIANTAMENTO")]
        public bool SomarFreteAdiantamento { get; set; }

        [Column("X_TRANSFERENCIA")]
        public bool Transferencia { get; set; }
    }
}
