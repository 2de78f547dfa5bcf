using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The quantity checked at the invoice's product conference (TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE_CONFERIDA).</summary>
    public partial class NotaFiscalItens
    {
        [Column("NR_QUANTIDADE_CONFERIDA")]
        public decimal? QuantidadeConferida { get; set; }

        [Column("CD_ALMOXARIFADO")]
        public int? CodigoAlmoxarifado { get; set; }

        /// <summary>The item's description as the invoice prints it (DS_MATERIAL).</summary>
        [Column("DS_MATERIAL")]
        public string Material { get; set; }
    }
}
