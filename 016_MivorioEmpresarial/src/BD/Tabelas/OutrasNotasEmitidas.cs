/*
 * Holds the core columns of the partial LinqToDB mapping of TBL_NOTAS_EMITIDAS; the other partial
 * declarations add the XML, the service-order links and an unmapped import-declaration code.
 * Codigo maps CD_NOTA. OutrasNotasItens and OutrasNotasChaveReferencia hold the note under
 * CD_LANCAMENTO, while the import-information and imported-document tables use CD_NOTA. Joins
 * therefore match Codigo to each table's CodigoNota property, whichever column that maps. The
 * class implements Ifiltros.
 */
using LinqToDB.Mapping;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Other note issued or received (TBL_NOTAS_EMITIDAS).</summary>
    [Table("TBL_NOTAS_EMITIDAS")]
    public partial class OutrasNotasEmitidas : Ifiltros
    {
        [Column("CD_NOTA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        [Column("CD_FRETE")]
        public int CodigoFrete { get; set; }

        [Column("CD_SERIE")]
        public int CodigoSerie { get; set; }

        [Column("CD_SERIE_NOTA")]
        public string CodigoSerieNota { get; set; }

        [Column("CD_SINTEGRA")]
        public int CodigoSintegra { get; set; }

        [Column("CD_TIPO_DOCUMENTO")]
        public int CodigoTipoDocumento { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }

        [Column("DS_ESPECIE")]
        public string Especie { get; set; }

        [Column("NR_CHAVE_NFE")]
        public string NumeroChaveNfe { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }

        [Column("DS_OBSERVACAO")]
        public string Observacao { get; set; }

        /// <summary>
        /// Status is the EStatusLancamento enum on CD_STATUS, and StatusNfe is a separate plain int
        /// on CD_STATUS_NFE; setting one leaves the other unchanged.
        /// </summary>
        [Column("CD_STATUS")]
        public EStatusLancamento Status { get; set; }

        [Column("CD_STATUS_NFE")]
        public int StatusNfe { get; set; }

        [Column("VL_VALOR")]
        public decimal Valor { get; set; }

        [Column("VL_BASE_IPI")]
        public decimal ValorBaseIpi { get; set; }

        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }

        [Column("VL_FRETE")]
        public decimal ValorFrete { get; set; }

        /// <summary>
        /// VL_FUNRURAL is a header column, and the items carry their own VL_FUNRURAL; nothing in
        /// this mapping sums the item values into this one.
        /// </summary>
        [Column("VL_FUNRURAL")]
        public decimal ValorFunrural { get; set; }

        [Column("VL_OUTRAS")]
        public decimal ValorOutras { get; set; }

        [Column("VL_SEGURO")]
        public decimal ValorSeguro { get; set; }
    }
}
