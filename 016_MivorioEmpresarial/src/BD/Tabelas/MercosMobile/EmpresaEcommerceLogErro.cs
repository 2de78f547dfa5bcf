/*
 * Maps TBL_EMPRESAS_ECOMMERCE_LOG_ERRO; each row records one integration failure of a branch: the
 * step, the failing record and its parent, the error kind and text, the service's reply, a
 * resolved marker and who created and last changed it.
 */
using System;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Errors of the sales-force and e-commerce integrations (TBL_EMPRESAS_ECOMMERCE_LOG_ERRO).</summary>
    [Table("TBL_EMPRESAS_ECOMMERCE_LOG_ERRO")]
    public class EmpresaEcommerceLogErro
    {
        /// <summary>
        /// Identity, so the database assigns it and LinqToDB leaves it out of inserts.
        /// </summary>
        [Column("CD_LOG"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// Stored as the enum's number, for example TabelaPreco as 4.
        /// </summary>
        [Column("CD_TIPO_SERVICO")]
        public TipoServicoIntegracao TipoServico { get; set; }

        [Column("NR_ORIGEM")]
        public int Origem { get; set; }

        [Column("CD_REGISTRO_PAI")]
        public long CodigoRegistroPai { get; set; }

        [Column("CD_REGISTRO")]
        public long CodigoRegistro { get; set; }

        /// <summary>
        /// Stored as a number; the only named value, OutrosMotivos, is written as 99.
        /// </summary>
        [Column("CD_ERRO")]
        public Erro Erro { get; set; }

        [Column("DS_ERRO")]
        public string DescricaoErro { get; set; }

        [Column("DS_RETORNO")]
        public string Retorno { get; set; }

        /// <summary>
        /// Kept as an int, not a bool.
        /// </summary>
        [Column("X_RESOLVIDO")]
        public int Resolvido { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }
    }
}
