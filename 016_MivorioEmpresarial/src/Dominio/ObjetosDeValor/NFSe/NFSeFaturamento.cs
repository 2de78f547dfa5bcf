/*
 * Each row of SEL_NFSE_FATURAMENTO maps onto one object through LinqToDB's Table and Column
 * attributes, so a query over this type reads the view's columns by the names given in each
 * attribute. The same type stands for both the entry and each of its items: every column-bound
 * member is filled from a row. listaNfse, which LinqToDB skips, is where item rows of one entry
 * are gathered. Nullable members turn a NULL column into null, so code must check them before use.
 */
using System;
using System.Collections.Generic;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor.NFSe
{
    /// <summary>
    /// A billing entry as sent to a municipal NFS-e service: one row of SEL_NFSE_FATURAMENTO (header,
    /// provider and customer data per CD_LANCAMENTO; one row per service item). The column names split
    /// the member names at each capital (Codigo_Siafi_Municipio, Nr_Documento_NFSE), as 026 selects them;
    /// a query may alias a column to the member's name (DT_EMISSAO_NFSE as dataemissao). The items of the
    /// entry are listaNfse, one instance per item row.
    /// </summary>
    [Table("SEL_NFSE_FATURAMENTO")]
    public class NFSeFaturamento
    {
        /// <summary>
        /// Item rows of the same entry repeat this value and the header columns; cdItem below tells
        /// those rows apart.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public int cdLancamento { get; set; }

        [Column("CD_ITEM")]
        public int cdItem { get; set; }

        [Column("CD_SERVICO")]
        public int cdServico { get; set; }

        [Column("TOKEN")]
        public string token { get; set; }

        [Column("SERIE")]
        public string serie { get; set; }

        /// <summary>
        /// The entry carries two document numbers of different types: this nullable integer and the
        /// NFS-e number below as text. Null here means the column was NULL, so check HasValue
        /// before reading it.
        /// </summary>
        [Column("NR_DOCUMENTO")]
        public int? nrDocumento { get; set; }

        [Column("NR_NUMERO_LOTE")]
        public int? nrNumeroLote { get; set; }

        [Column("NR_DOCUMENTO_NFSE")]
        public string nrDocumentoNfse { get; set; }

        /// <summary>
        /// Held as long?, wider than the int? numbers above, so a number past Int32.MaxValue still
        /// fits.
        /// </summary>
        [Column("NR_NUMERO_NFSE")]
        public long? nrNumeroNfse { get; set; }

        [Column("X_EXIBIR_NUMERO_NFSE")]
        public bool xExibirNumeroNfse { get; set; }

        [Column("CODIGO_VERIFICACAO_NFSE")]
        public string codigoVerificacaoNfse { get; set; }

        [Column("PROTOCOLO")]
        public string protocolo { get; set; }

        /// <summary>
        /// The emission date and its time come from two separate columns, each mapped to a full
        /// DateTime.
        /// </summary>
        [Column("DATAEMISSAO")]
        public DateTime dataemissao { get; set; }

        [Column("HORA_DATAEMISSAO")]
        public DateTime horaDataemissao { get; set; }

        /// <summary>
        /// Unlike dataemissao, this is nullable: it is null when the view gives no competence date.
        /// </summary>
        [Column("DT_COMPETENCIA")]
        public DateTime? dtCompetencia { get; set; }

        /// <summary>
        /// The operation nature, special regime, Simples Nacional option, cultural-incentive flag,
        /// type and ISS withholding are all held as integer codes, not booleans or enums; only
        /// regimeespecialtributacao may be null.
        /// </summary>
        [Column("NATUREZAOPERACAO")]
        public int naturezaoperacao { get; set; }

        [Column("REGIMEESPECIALTRIBUTACAO")]
        public int? regimeespecialtributacao { get; set; }

        [Column("OPTANTESIMPLESNACIONAL")]
        public int optantesimplesnacional { get; set; }

        [Column("INCENTIVADORCULTURAL")]
        public int incentivadorcultural { get; set; }

        [Column("TIPO")]
        public int tipo { get; set; }

        [Column("ISSRETIDO")]
        public int issretido { get; set; }

        [Column("OBSERVACOES")]
        public string observacoes { get; set; }

        [Column("OBSERVACOESCABECALHO")]
        public string observacoescabecalho { get; set; }

        /// <summary>
        /// Three municipality codes are carried: the entry's, the service's and the one with the NF
        /// suffix. They can differ, so each must be read from its own member.
        /// </summary>
        [Column("CODIGOMUNICIPIO")]
        public int codigomunicipio { get; set; }

        [Column("CODIGOMUNICIPIO_SERVICO")]
        public int codigomunicipioServico { get; set; }

        [Column("CODIGOMUNICIPIO_SERVICO_NF")]
        public int codigomunicipioServicoNf { get; set; }

        [Column("CODIGOTRIBUTACAO_SERVICO")]
        public string codigotributacaoServico { get; set; }

        [Column("ITEMLISTASERVICO")]
        public string itemlistaservico { get; set; }

        /// <summary>
        /// Three CNAE codes are held as text: the plain one, the service's and the PMF one, each in
        /// its own column.
        /// </summary>
        [Column("CODIGOCNAE")]
        public string codigocnae { get; set; }

        [Column("CODIGOCNAE_SERVICO")]
        public string codigocnaeServico { get; set; }

        [Column("CODIGOCNAE_PMF")]
        public string codigocnaePmf { get; set; }

        [Column("UNIDADE")]
        public string unidade { get; set; }

        [Column("QUANTIDADE")]
        public decimal quantidade { get; set; }

        [Column("VALOR_UNITARIO")]
        public decimal valorUnitario { get; set; }

        [Column("DISCRIMINACAO")]
        public string discriminacao { get; set; }

        [Column("DS_INFO_ADICIONAL_NFE")]
        public string dsInfoAdicionalNfe { get; set; }

        [Column("DISCRIMINACAO_AGRUPADA")]
        public string discriminacaoAgrupada { get; set; }

        /// <summary>
        /// aliquota and the five al* members are plain decimal rates, one column each.
        /// </summary>
        [Column("ALIQUOTA")]
        public decimal aliquota { get; set; }

        [Column("ALPIS")]
        public decimal alpis { get; set; }

        [Column("ALCOFINS")]
        public decimal alcofins { get; set; }

        [Column("ALINSS")]
        public decimal alinss { get; set; }

        [Column("ALCSLL")]
        public decimal alcsll { get; set; }

        [Column("ALIRRF")]
        public decimal alirrf { get; set; }

        [Column("BASECALCULO")]
        public decimal basecalculo { get; set; }

        [Column("VALORSERVICOS")]
        public decimal valorservicos { get; set; }

        /// <summary>
        /// The deductions and both discounts are nullable, so a NULL in the view stays distinct
        /// from zero; add them with ?? 0 or GetValueOrDefault.
        /// </summary>
        [Column("VALORDEDUCOES")]
        public decimal? valordeducoes { get; set; }

        [Column("DESCONTOINCONDICIONADO")]
        public decimal? descontoincondicionado { get; set; }

        [Column("DESCONTOCONDICIONADO")]
        public decimal? descontocondicionado { get; set; }

        /// <summary>
        /// The ISS value and the withheld values, from VALORISS to OUTRASRETENCOES, are
        /// non-nullable decimals, one column each.
        /// </summary>
        [Column("VALORISS")]
        public decimal valoriss { get; set; }

        [Column("VALORISSRETIDO")]
        public decimal valorissretido { get; set; }

        [Column("VALORPISRETIDO")]
        public decimal valorpisretido { get; set; }

        [Column("VALORCOFINSRETIDO")]
        public decimal valorcofinsretido { get; set; }

        [Column("VALORINSSRETIDO")]
        public decimal valorinssretido { get; set; }

        [Column("VALORIRRFRETIDO")]
        public decimal valorirrfretido { get; set; }

        [Column("VALORCSLLRETIDO")]
        public decimal valorcsllretido { get; set; }

        [Column("OUTRASRETENCOES")]
        public decimal outrasretencoes { get; set; }

        /// <summary>
        /// VALOR_TOTAL comes ready from the view; nothing in this class derives it from the values
        /// above.
        /// </summary>
        [Column("VALOR_TOTAL")]
        public decimal valorTotal { get; set; }

        /// <summary>
        /// The provider's data runs from here to CODIGOPAIS; the customer's data follows, in the
        /// _TOMADOR columns.
        /// </summary>
        [Column("CNPJ_EMPRESA")]
        public string cnpjEmpresa { get; set; }

        [Column("INSCRICAOMUNICIPAL_EMPRESA")]
        public string inscricaomunicipalEmpresa { get; set; }

        [Column("NR_INSCRICAO_MOBILIARIA_PRESTADOR")]
        public int? nrInscricaoMobiliariaPrestador { get; set; }

        [Column("RAZAOSOCIAL_PRESTADOR")]
        public string razaosocialPrestador { get; set; }

        [Column("ENDERECO_PRESTADOR")]
        public string enderecoPrestador { get; set; }

        [Column("NUMERO_PRESTADOR")]
        public string numeroPrestador { get; set; }

        [Column("BAIRRO_PRESTADOR")]
        public string bairroPrestador { get; set; }

        [Column("CEP_PRESTADOR")]
        public string cepPrestador { get; set; }

        [Column("CIDADEEMPRESA")]
        public string cidadeempresa { get; set; }

        [Column("UF_PRESTADOR")]
        public string ufPrestador { get; set; }

        [Column("CODIGOMUNICIPIO_PRESTADOR")]
        public int codigomunicipioPrestador { get; set; }

        [Column("DESCRICAO_MUNICIPIO_PRESTADOR")]
        public string descricaoMunicipioPrestador { get; set; }

        [Column("CODIGO_SIAFI_MUNICIPIO")]
        public string codigoSiafiMunicipio { get; set; }

        /// <summary>
        /// codigopais and codigopaisTomador are nullable, so a NULL country stays null rather than
        /// zero.
        /// </summary>
        [Column("CODIGOPAIS")]
        public int? codigopais { get; set; }

        [Column("CNPJ_TOMADOR")]
        public string cnpjTomador { get; set; }

        [Column("INSCRICAOESTADUAL_TOMADOR")]
        public string inscricaoestadualTomador { get; set; }

        [Column("INSCRICAOMUNICIPAL_TOMADOR")]
        public string inscricaomunicipalTomador { get; set; }

        [Column("RAZAOSOCIAL_TOMADOR")]
        public string razaosocialTomador { get; set; }

        [Column("FANTASIA_TOMADOR")]
        public string fantasiaTomador { get; set; }

        [Column("EMAIL_TOMADOR")]
        public string emailTomador { get; set; }

        [Column("ENDERECO_TOMADOR")]
        public string enderecoTomador { get; set; }

        /// <summary>
        /// The customer's address number is an int?, while numeroPrestador is text, so code that
        /// builds both addresses must format each one its own way.
        /// </summary>
        [Column("NUMERO_TOMADOR")]
        public int? numeroTomador { get; set; }

        [Column("COMPLEMENTO_TOMADOR")]
        public string complementoTomador { get; set; }

        [Column("BAIRRO_TOMADOR")]
        public string bairroTomador { get; set; }

        [Column("CEP_TOMADOR")]
        public string cepTomador { get; set; }

        [Column("CIDADETOMADOR")]
        public string cidadetomador { get; set; }

        [Column("UF_TOMADOR")]
        public string ufTomador { get; set; }

        [Column("CODIGO_MUNICIPIO_TOMADOR")]
        public int codigoMunicipioTomador { get; set; }

        [Column("CODIGO_SIAFI_MUNICIPIO_TOMADOR")]
        public string codigoSiafiMunicipioTomador { get; set; }

        [Column("CODIGOPAIS_TOMADOR")]
        public int? codigopaisTomador { get; set; }

        /// <summary>
        /// These two mapping names keep the view's mixed case, and the member names match them
        /// exactly.
        /// </summary>
        [Column("Nr_DDD_Telefone_Tomador")]
        public string Nr_DDD_Telefone_Tomador { get; set; }

        [Column("Telefone_Tomador")]
        public string Telefone_Tomador { get; set; }

        [Column("DESCONTA_RETENCAO_TOTAL_NF")]
        public bool DescontaRetencaoTotalNF { get; set; }

        /// <summary>
        /// The intermediary of the service is held in three text columns, and any of them may come
        /// back null from the view.
        /// </summary>
        [Column("CNPJ_INTERMEDIARIO_SERVICO")]
        public string CNPJIntermediarioServico { get; set; }

        [Column("INSCRICAO_MUNICIPAL_INTERMEDIARIO_SERVICO")]
        public string InscricaoMunicipalIntermediarioServico { get; set; }

        [Column("RAZAO_SOCIAL_INTERMEDIARIO_SERVICO")]
        public string RazaoSocialIntermediarioServico { get; set; }

        /// <summary>
        /// cdObra is the only numeric, nullable field of the construction data; nrCdObra, nrCdArt
        /// and dsObra are text.
        /// </summary>
        [Column("CD_OBRA")]
        public int? cdObra { get; set; }

        [Column("NR_CD_OBRA")]
        public string nrCdObra { get; set; }

        [Column("NR_CD_ART")]
        public string nrCdArt { get; set; }

        [Column("DS_OBRA")]
        public string dsObra { get; set; }

        /// <summary>The service items of the entry (one per row of the view), each with its own rate, base, values and codes.</summary>
        [NotColumn]
        public List<NFSeFaturamento> listaNfse { get; set; } = new List<NFSeFaturamento>();
    }
}
