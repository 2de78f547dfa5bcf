using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Temporarias
{
    /// <summary>
    /// A header row of the NFC-e import work table (TMP_NFCE_IMPORTAR): one NFC-e read from XML for the
    /// current user, shown in frm_Importar_NFCe's grid and turned into a purchase note header.
    /// CD_CLIENTE, DS_OBS and CD_FRETE are named after the purchase note columns they feed.
    /// </summary>
    [Table("TMP_NFCE_IMPORTAR")]
    public class NfceImportar
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int CodigoId { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("NR_CHAVE_NFCE")]
        public string NumeroChaveNfce { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }

        [Column("DS_SERIE")]
        public string DescricaoSerie { get; set; }

        [Column("DT_EMISSAO")]
        public DateTime DataEmissao { get; set; }

        [Column("DT_ENTRADA")]
        public DateTime? DataEntrada { get; set; }

        [Column("CD_FORNECEDOR")]
        public int? CodigoFornecedor { get; set; }

        [Column("DS_FORNECEDOR")]
        public string DescricaoFornecedor { get; set; }

        [Column("NR_CPFCNPJ")]
        public string NumeroCpfCnpj { get; set; }

        [Column("CD_CLIENTE")]
        public int? CodigoCliente { get; set; }

        [Column("DS_OBS")]
        public string DescricaoObservacao { get; set; }

        [Column("CD_FRETE")]
        public int CodigoFrete { get; set; }
    }
}
