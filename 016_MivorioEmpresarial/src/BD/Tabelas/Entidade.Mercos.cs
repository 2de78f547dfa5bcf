/*
 * Adds to Entidade the registration columns the sales-force integration reads and writes: trade
 * name, city, branch, seller, group, freight, currency, commission percentages, flags, and the
 * user and date columns of creation and update.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Registration (TBL_ENTIDADES): the columns the sales-force integration (034) reads and writes.</summary>
    public partial class Entidade
    {
        [Column("DS_NOME_FANTASIA")]
        public string NomeFantasia { get; set; }

        /// <summary>
        /// A non-nullable int. The Cidades association of the Membros026 part joins Cidade on this
        /// code.
        /// </summary>
        [Column("CD_CIDADE")]
        public int CodigoCidade { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_VENDEDOR")]
        public int? CodigoVendedor { get; set; }

        [Column("CD_GRUPO")]
        public int? CodigoGrupo { get; set; }

        [Column("CD_FRETE")]
        public int? CodigoFrete { get; set; }

        [Column("CD_MOEDA")]
        public int? CodigoMoeda { get; set; }

        /// <summary>
        /// Decimal percentages from the PC_ columns, one for the seller and one for products.
        /// </summary>
        [Column("PC_COMISSAO_VENDEDOR")]
        public decimal ComissaoVendedor { get; set; }

        [Column("PC_COMISSAO_PRODUTO")]
        public decimal ComissaoProduto { get; set; }

        [Column("X_CLIENTE")]
        public bool Cliente { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        [Column("X_PERMITE_GERAR_REMESSA")]
        public bool BoolPermiteGerarRemessa { get; set; }

        /// <summary>
        /// CD_USUARIO and DT_CADASTRO record the creating user and date, and CD_USUARIOAT and
        /// DT_ATUALIZACAO the latest update. Nothing in this mapping fills them, so a writer must
        /// set all four.
        /// </summary>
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
