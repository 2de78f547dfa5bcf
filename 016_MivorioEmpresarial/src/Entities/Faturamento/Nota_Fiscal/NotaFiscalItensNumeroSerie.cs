using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal
{
    /// <summary>A serial number given to an item of a sales invoice (TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE).</summary>
    [Table("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE")]
    public class NotaFiscalItensNumeroSerie
    {
        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_ITEM_NF")]
        public int CodigoItemNf { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_NR_SERIE")]
        public string NumeroDsSerie { get; set; }

        /// <summary>The serial number (<see cref="NumeroDsSerie"/>) under the name the order import copies it by.</summary>
        [NotColumn]
        public string NumeroSerie { get => NumeroDsSerie; set => NumeroDsSerie = value; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }
    }
}
