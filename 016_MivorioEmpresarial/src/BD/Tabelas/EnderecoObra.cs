/*
 * Maps the addresses of construction sites for LinqToDB. Each row carries its own identity key,
 * while the site and item codes place it under a site. The city code links to Cidade through an
 * optional association, and the user and date columns record who created and last updated the row.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// An address of a construction site (TBL_OBRA_ENDERECO, frm_Obras_Endereco), keyed by the site (CD_OBRA) and
    /// the item; the address columns are named as the customer's address (DS_ENDERECO, NR_NUMERO, NR_CEP ...).
    /// </summary>
    [Table("TBL_OBRA_ENDERECO")]
    public class EnderecoObra
    {
        /// <summary>
        /// Identity, so the database fills CodigoId on insert; leave it unset when adding a row.
        /// </summary>
        [Column("CD_ID"), PrimaryKey, Identity]
        public int CodigoId { get; set; }

        [Column("CD_OBRA")]
        public int CodigoObra { get; set; }

        /// <summary>
        /// The address's number within its site. LinqToDB uses the identity key, not this pair, to
        /// update or delete.
        /// </summary>
        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("DS_ENDERECO")]
        public string Logradouro { get; set; }

        /// <summary>
        /// Null when the address has no number.
        /// </summary>
        [Column("NR_NUMERO")]
        public int? Numero { get; set; }

        [Column("DS_COMPLEMENTO")]
        public string Complemento { get; set; }

        [Column("DS_BAIRRO")]
        public string Bairro { get; set; }

        [Column("NR_CEP")]
        public string Cep { get; set; }

        [Column("NR_CAIXAPOSTAL")]
        public string CaixaPostal { get; set; }

        [Column("DS_LETRA")]
        public string Letra { get; set; }

        [Column("NR_TIPO_LOGRADOURO")]
        public int? TipoLogradouro { get; set; }

        [Column("NR_TIPO_BAIRRO")]
        public int? TipoBairro { get; set; }

        /// <summary>
        /// Null when no city is recorded; the Cidade association then stays null.
        /// </summary>
        [Column("CD_CIDADE")]
        public int? CodigoCidade { get; set; }

        [Column("DS_UF")]
        public string Uf { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        /// <summary>
        /// Non-nullable dates, so nothing in this mapping fills them and a writer must set both.
        /// </summary>
        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }

        /// <summary>
        /// Outer-joins Cidade on CD_CIDADE, so a null or unmatched code leaves Cidade null. The
        /// type is qualified as Tabelas.Cidade because inside this class the name Cidade would
        /// resolve to the property first.
        /// </summary>
        [Association(ThisKey = nameof(CodigoCidade), OtherKey = nameof(Tabelas.Cidade.Codigo), CanBeNull = true)]
        public Cidade Cidade { get; set; }
    }
}
