using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// The TBL_NOTAS_FATURAMENTO columns 026's screens read and write: the wallet, the NFS-e documents the
    /// service returned, and the foreign-trade data of a service note (copied from the customer and from
    /// the service's registration).
    /// </summary>
    public partial class NotaFiscal
    {
        [Column("CD_CARTEIRA")]
        public int? CodigoCarteira { get; set; }

        /// <summary>The NFS-e's PDF as the municipal service returned it.</summary>
        [Column("BL_PDF_NFSE")]
        public byte[] PdfNfse { get; set; }

        /// <summary>The XML sent to the NFS-e service (the request), kept beside the returned XML.</summary>
        [Column("BL_XML_REQUISICAO")]
        public byte[] XmlRequisicao { get; set; }

        [Column("NR_MODO_PRESTACAO")]
        public int? NumeroModoPrestacao { get; set; }

        [Column("NR_VINCULO_PRESTACAO")]
        public int? NumeroVinculoPrestacao { get; set; }

        [Column("NR_TIPO_FOMENTO_PRESTADOR")]
        public string NumeroTipoFomentoPrestador { get; set; }

        [Column("NR_TIPO_FOMENTO_TOMADOR")]
        public string NumeroTipoFomentoTomador { get; set; }

        [Column("NR_TIPO_MOVIMENTACAO_BENS")]
        public int NumeroTipoMovimentacaoBens { get; set; }

        [Column("NR_CATEGORIA_SERVICO")]
        public int NumeroCategoriaServico { get; set; }

        [Column("NR_TIPO_OBJETO")]
        public int NumeroTipoObjeto { get; set; }
    }
}
