/*
 * Maps one delivery address of a registration to a row of TBL_ENTIDADES_ENDERECO_ENTREGA for
 * LinqToDB. The row holds the street data and the city code, and records who created and last
 * changed it and when.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento
{
    /// <summary>Delivery address of a registration (TBL_ENTIDADES_ENDERECO_ENTREGA).</summary>
    [Table("TBL_ENTIDADES_ENDERECO_ENTREGA")]
    public class EnderecoEntrega
    {
        /// <summary>
        /// The key is the pair of this column and CD_ITEM, so one registration can hold several
        /// delivery addresses, told apart by item.
        /// </summary>
        [Column("CD_ENTIDADE"), PrimaryKey]
        public int CodigoEntidade { get; set; }

        [Column("CD_ITEM"), PrimaryKey]
        public int CodigoItem { get; set; }

        [Column("DS_ENDERECO")]
        public string Endereco { get; set; }

        /// <summary>
        /// The number is an int, and a letter suffix has its own column, DS_LETRA.
        /// </summary>
        [Column("NR_ENDERECO")]
        public int NumeroEntrega { get; set; }

        [Column("DS_LETRA")]
        public string Letra { get; set; }

        [Column("DS_COMPLEMENTO")]
        public string Complemento { get; set; }

        [Column("DS_BAIRRO")]
        public string Bairro { get; set; }

        [Column("NR_CEP")]
        public string Cep { get; set; }

        [Column("CD_CIDADE")]
        public int CodigoCidade { get; set; }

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
