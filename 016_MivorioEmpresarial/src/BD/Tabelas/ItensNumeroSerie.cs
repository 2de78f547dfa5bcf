/*
 * Maps two tables of serial numbers with the same shape: one for items of entry notes and one for
 * materials consumed by production orders. Each row ties one serial string to an entry code, an
 * item and a material, and records the user who created it, the user who last updated it and the
 * two dates. The two classes share no base type, so a column added to one table needs its own
 * property in the other class.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>A serial number given to an item of a purchase (entry) note (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE).</summary>
    [Table("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE")]
    public class NotaFiscalEntradaItensNumeroSerie
    {
        /// <summary>
        /// Identity key generated by the database, so a row is found by CD_ID and not by entry,
        /// item and material.
        /// </summary>
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_ENTRADA")]
        public int CodigoEntrada { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// Held as text, so a serial with letters keeps its exact form.
        /// </summary>
        [Column("DS_NR_SERIE")]
        public string DescricaoNumeroSerie { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        /// <summary>
        /// CD_USUARIOAT is a separate non-null column from CD_USUARIO.
        /// </summary>
        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        /// <summary>
        /// Both dates are nullable, so a row may lack either one.
        /// </summary>
        [Column("DT_CADASTRO")]
        public DateTime? DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }

    /// <summary>A serial number of a material consumed by a production order (TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE).</summary>
    [Table("TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE")]
    public class OrdemProducaoItemNumeroSerie
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        /// <summary>
        /// The column is named CD_ENTRADA here too, as in the entry-note table.
        /// </summary>
        [Column("CD_ENTRADA")]
        public int CodigoEntrada { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// Text, as in the entry-note class.
        /// </summary>
        [Column("DS_NR_SERIE")]
        public string DescricaoNumeroSerie { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime? DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
