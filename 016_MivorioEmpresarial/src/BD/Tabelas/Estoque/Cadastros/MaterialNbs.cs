/*
 * Maps an NBS service nomenclature entry: its number and description, chapter, a rate description,
 * and the approximate tax rates for domestic and imported services. Audit columns record who
 * created and changed it and when.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>An NBS (service nomenclature) record (TBL_MATERIAIS_NBS), with the approximate tax burden printed on invoices.</summary>
    [Table("TBL_MATERIAIS_NBS")]
    public class MaterialNbs
    {
        /// <summary>
        /// Identity key generated by the database. The NBS number itself is kept as text in
        /// NumeroNbs.
        /// </summary>
        [Column("CD_NBS"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("NR_NBS")]
        public string NumeroNbs { get; set; }

        [Column("DS_NBS")]
        public string DescricaoNbs { get; set; }

        [Column("CD_CAPITULO")]
        public string CodigoCapitulo { get; set; }

        [Column("DS_ALIQUOTA")]
        public string DescricaoAliquota { get; set; }

        /// <summary>
        /// Both rates are nullable decimals, so an entry may lack either one. A caller must handle
        /// null before using a rate in a tax calculation.
        /// </summary>
        [Column("NR_ALIQUOTA_TRIBUTOS_NF")]
        public decimal? AliquotaTributosNotaFiscal { get; set; }

        [Column("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO")]
        public decimal? AliquotaTributosNotaFiscalImportacao { get; set; }

        [Column("CD_USUARIO")]
        public int? CodigoUsuario { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime? DataCadastro { get; set; }

        [Column("CD_USUARIOAT")]
        public int? CodigoUsuarioAtualizou { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
