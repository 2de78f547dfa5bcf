using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The purchase invoice's columns 026's import screens read (its own SQL on TBL_COMPRAS_NOTAFISCAL_ENTRADA).</summary>
    public partial class NotaCompra
    {
        [Column("VL_TOTAL")]
        public decimal Valor { get; set; }

        [Column("CD_CARTEIRA")]
        public int? CodigoCarteira { get; set; }

        [Column("CD_USUARIO")]
        public int? CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int? CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime? DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }

        [Column("DT_ENTRADA")]
        public DateTime? DataEntrada { get; set; }

        /// <summary>The goods' value of the note, before the withheld taxes come off its total.</summary>
        [Column("VL_MATERIAIS")]
        public decimal ValorMateriais { get; set; }
    }
}
