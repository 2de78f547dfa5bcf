using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento
{
    /// <summary>
    /// A label to print for the current user (TMP_MATERIAIS_ETIQUETAS, frm_Materiais_Etiquetas): the product, its
    /// codes, unit, price and quantity, and for a serial-numbered unit its number and the QR code made from it.
    /// </summary>
    [Table("TMP_MATERIAIS_ETIQUETAS")]
    public class TmpMateriaisEtiquetas
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_MATERIAL")]
        public string DescricaoMaterial { get; set; }

        [Column("CD_IDENTIFICACAO")]
        public string CodigoIdentificacao { get; set; }

        [Column("CD_INTELIGENTE")]
        public string CodigoInteligente { get; set; }

        [Column("CD_CODBARRA")]
        public string CodigoBarra { get; set; }

        [Column("DS_CODBARRA")]
        public string DescricaoCodigoBarra { get; set; }

        [Column("CD_UNIDADE")]
        public int? CodigoUnidade { get; set; }

        [Column("DS_UNIDADE")]
        public string DescricaoUnidade { get; set; }

        [Column("VL_VENDA")]
        public decimal? ValorVenda { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal Quantidade { get; set; }

        [Column("DS_NR_SERIE")]
        public string NumeroSerie { get; set; }

        /// <summary>The QR code of the serial number (WMF image).</summary>
        [Column("IM_QRCODE")]
        public byte[] Qrcode { get; set; }
    }
}
