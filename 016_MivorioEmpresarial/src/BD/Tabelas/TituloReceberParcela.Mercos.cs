using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Receivable instalment (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS): its title and bank slip.</summary>
    public partial class TituloReceberParcela
    {
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public int CodigoTituloReceber { get; set; }

        [Column("BL_PDF_BOLETO")]
        public byte[] PdfBoleto { get; set; }
    }
}
