/*
 * Maps one serial number of an item moved in a warehouse transfer. It holds the transfer entry,
 * the transfer item, a sequence within it, the product, the receiving warehouse, the company and
 * branch, the serial and a note, plus audit columns.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Transferencia
{
    /// <summary>
    /// A serial number of an item of a warehouse transfer (TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE), numbered
    /// (CD_ITEM) within the transfer's item (CD_ITEM_TRANSFERENCIA), as the transfer's serial-number screen writes it.
    /// </summary>
    [Table("TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE")]
    public class TransferenciaAlmoxarifadoNumeroSerie
    {
        /// <summary>
        /// Identity key generated by the database and left out of inserts. The serial's place in
        /// the transfer is given by CodigoLancamento, CodigoItemTransferencia and CodigoItem.
        /// </summary>
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("CD_ITEM_TRANSFERENCIA")]
        public int CodigoItemTransferencia { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// Only the receiving warehouse is kept on this row.
        /// </summary>
        [Column("CD_ALMOXARIFADO_ENTRADA")]
        public int CodigoAlmoxarifadoEntrada { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("DS_NR_SERIE")]
        public string DescricaoNumeroSerie { get; set; }

        [Column("DS_OBS")]
        public string DescricaoObs { get; set; }

        /// <summary>
        /// The audit columns are non-nullable, so an insert must set both users and both dates. An
        /// unset date would go out as DateTime.MinValue.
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
