using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento
{
    /// <summary>
    /// A pesticide prescription (agronomic recipe) given for a sale (TBL_DEFENSIVOS_AGRICOLAS): its number and
    /// technical officer, linked to the sales invoice, the other note or the order it was given for.
    /// </summary>
    [Table("TBL_DEFENSIVOS_AGRICOLAS")]
    public class DefensivoAgricola
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_LANCAMENTO_NOTA")]
        public int? CodigoLancamentoNota { get; set; }

        [Column("CD_LANCAMENTO_OUTRAS")]
        public int? CodigoLancamentoOutrasNotas { get; set; }

        [Column("CD_LANCAMENTO_PEDIDO")]
        public int? CodigoLancamentoPedido { get; set; }

        [Column("NR_RECEITUARIO")]
        public string NumeroReceituario { get; set; }

        [Column("CD_RESPONSAVEL_TECNICO")]
        public int? CodigoResponsavelTecnico { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
