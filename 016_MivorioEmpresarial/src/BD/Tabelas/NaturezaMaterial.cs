/*
 * Maps TBL_NATUREZA_ESTOQUE, the stock nature NotaCompraItens reaches through its CD_CME
 * association; this part holds codes for the ICMS base, fiscal operation and advance, PIS, COFINS,
 * IPI and ISS situations, SPED credit and debit tables, the transaction type, credit flags,
 * accounting extensions and whether PIS and COFINS add to the invoice total. The other parts add
 * the ICMS-ST flags and the unmapped markup flag.
 */
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD.Enumeradores;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Stock nature of an item (TBL_NATUREZA_ESTOQUE).</summary>
    [Table("TBL_NATUREZA_ESTOQUE")]
    public partial class NaturezaMaterial
    {
        /// <summary>
        /// Primary key; NotaCompraItens.CodigoCme is matched against it.
        /// </summary>
        [Column("CD_NATUREZA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_ANTECIPACAO")]
        public int CodigoAntecipacao { get; set; }

        [Column("CD_INTERNO_FISCAL_BASE_ICMS")]
        public int CodigoInternoFiscalBaseIcms { get; set; }

        [Column("CD_OPERACAO_FISCAL")]
        public int CodigoOpercaoFiscal { get; set; }

        /// <summary>
        /// The COFINS, IPI and PIS-COFINS situations are nullable ints, ISS is a non-nullable int
        /// and the PIS exit code is a string, so each reads its column in a different shape.
        /// </summary>
        [Column("CD_SITUACAO_TRIBUTARIA_COFINS_SAIDA")]
        public int? CodigoSituacaoTributariaCofinsSaida { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_IPI_ENTRADA")]
        public int? CodigoSituacaoTributariaIpiEntrada { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_IPI_SAIDA")]
        public int? CodigoSituacaoTributariaIpiSaida { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_ISS")]
        public int CodigoSituacaoTributariaIss { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_PIS_COFINS_SAIDA")]
        public int? CodigoSituacaoTributariaPisCofinsSaida { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_PIS_SAIDA")]
        public string CodigoSituacaoTributariaPisSaida { get; set; }

        /// <summary>
        /// SPED codes are kept as strings.
        /// </summary>
        [Column("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS")]
        public string CodigoTabelaSpedTipoCreditoPisCofins { get; set; }

        [Column("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS")]
        public string CodigoTabelaSpedTipoDebitoPisCofins { get; set; }

        [Column("CD_TRANSACAO")]
        public ETransacaoNatureza CodigoTransacao { get; set; }

        [Column("X_CREDITA_IPI")]
        public bool CreditaIPI { get; set; }

        [Column("X_CREDITA_ICMS_ST")]
        public bool CreditaIcmsSt { get; set; }

        [Column("DS_EXTENSAO_CONTABIL")]
        public string DescricaoExtensaoContabil { get; set; }

        [Column("DS_EXTENSAO_CONTABIL_VISTA")]
        public string DescricaoExtensaoContabilVista { get; set; }

        [Column("X_INTEGRAR_CONTABILIDADE")]
        public bool IntegrarContabilidade { get; set; }

        [Column("DS_SITUACAO_TRIBUTARIA")]
        public string SituacaoTributaria { get; set; }

        [Column("X_SOMAR_COFINS_TOTAL_NF")]
        public bool SomarCofinsTotalNf { get; set; }

        [Column("X_SOMAR_PIS_TOTAL_NF")]
        public bool SomarPisTotalNf { get; set; }
    }
}
