using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>A sale (TBL_NOTAS_FATURAMENTO) with the salesperson its commission goes to and its NFS-e protocol and print link.</summary>
    [Table("TBL_NOTAS_FATURAMENTO")]
    public class NotasFaturamento
    {
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public int cdLancamento { get; set; }

        [Column("CD_VENDEDOR")]
        public int? cdVendedor { get; set; }

        [Column("NR_PROTOCOLO_NFSE")]
        public string NumeroProtocoloNfse { get; set; }

        [Column("DS_LINK_IMPRESSAO_RPS_NFSE")]
        public string DescricaoLinkImpressaoRpsNfse { get; set; }
    }
}
