/*
 * Maps TMP_FINANCEIRO_DDA_REMESSA for LinqToDB. The Table attribute names the table, and each
 * Column attribute binds one property to one column by its exact name. The property names
 * themselves therefore play no part in the mapping: renaming a property keeps it bound, while
 * changing an attribute's string moves it to another column.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Repositorio
{
    /// <summary>
    /// A staged row of the DDA remittance (TMP_FINANCEIRO_DDA_REMESSA) as TemporariaDdaRemessaServico
    /// reads it with SELECT *: every value is kept as text, because the remittance writer takes text and
    /// the service puts "0" in every empty field. Each member is its column without underscores.
    /// </summary>
    [Table("TMP_FINANCEIRO_DDA_REMESSA")]
    public class TmpFinanceiroDdaRemessa
    {
        /// <summary>
        /// The CD_ codes are text, so any leading zeros in the stored text survive as they are
        /// rather than being lost to a numeric conversion.
        /// </summary>
        [Column("CD_BACEN_EMPRESA")]
        public string cdBacenEmpresa { get; set; }

        [Column("CD_BACEN_FORNECEDOR")]
        public string cdBacenFornecedor { get; set; }

        [Column("CD_CARTEIRA")]
        public string cdCarteira { get; set; }

        [Column("CD_CIDADE")]
        public string cdCidade { get; set; }

        [Column("CD_CONTA_CORRENTE")]
        public string cdContaCorrente { get; set; }

        [Column("CD_CONTA_CORRENTE_DDA")]
        public string cdContaCorrenteDda { get; set; }

        [Column("CD_CONTA_FORNECEDOR")]
        public string cdContaFornecedor { get; set; }

        [Column("CD_EMPRESA")]
        public string cdEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public string cdFilial { get; set; }

        [Column("CD_FORNECEDOR")]
        public string cdFornecedor { get; set; }

        [Column("CD_HISTORICO")]
        public string cdHistorico { get; set; }

        /// <summary>
        /// CD_ID is text too, so sorting or comparing rows by it in memory compares strings. For
        /// example, "10" sorts before "9".
        /// </summary>
        [Column("CD_ID")]
        public string cdId { get; set; }

        [Column("CD_ID_CONTA_ANALISE_CREDITO_DDA")]
        public string cdIdContaAnaliseCreditoDda { get; set; }

        [Column("CD_LANCAMENTO")]
        public string cdLancamento { get; set; }

        [Column("CD_MOEDA")]
        public string cdMoeda { get; set; }

        [Column("CD_USUARIO")]
        public string cdUsuario { get; set; }

        [Column("DS_ABREVIACAO")]
        public string dsAbreviacao { get; set; }

        /// <summary>
        /// The address members come in company (EMPRESA) and supplier (FORNECEDOR) pairs. Each
        /// member binds its own column, so the two sides are filled independently and may differ in
        /// which fields are present.
        /// </summary>
        [Column("DS_BAIRRO_EMPRESA")]
        public string dsBairroEmpresa { get; set; }

        [Column("DS_BAIRRO_FORNECEDOR")]
        public string dsBairroFornecedor { get; set; }

        [Column("DS_BANCO_EMPRESA")]
        public string dsBancoEmpresa { get; set; }

        [Column("DS_BANCO_FORNECEDOR")]
        public string dsBancoFornecedor { get; set; }

        [Column("DS_CAIXAPOSTAL_EMPRESA")]
        public string dsCaixapostalEmpresa { get; set; }

        [Column("DS_CARTEIRA")]
        public string dsCarteira { get; set; }

        [Column("DS_CIDADE_EMPRESA")]
        public string dsCidadeEmpresa { get; set; }

        [Column("DS_CIDADE_FORNECEDOR")]
        public string dsCidadeFornecedor { get; set; }

        /// <summary>
        /// The bar code and the typeable line (DS_LINHA_DIGITAVEL) are two separate columns, each
        /// kept exactly as stored.
        /// </summary>
        [Column("DS_CODIGO_BARRA")]
        public string dsCodigoBarra { get; set; }

        [Column("DS_COMPLEMENTO_EMPRESA")]
        public string dsComplementoEmpresa { get; set; }

        [Column("DS_COMPLEMENTO_FORNECEDOR")]
        public string dsComplementoFornecedor { get; set; }

        [Column("DS_CONTA_CORRENTE_EMPRESA")]
        public string dsContaCorrenteEmpresa { get; set; }

        [Column("DS_ENDERECO_EMPRESA")]
        public string dsEnderecoEmpresa { get; set; }

        [Column("DS_ENDERECO_FORNECEDOR")]
        public string dsEnderecoFornecedor { get; set; }

        [Column("DS_FILIAL")]
        public string dsFilial { get; set; }

        [Column("DS_FORMA_PAGAMENTO_DDA")]
        public string dsFormaPagamentoDda { get; set; }

        [Column("DS_FORNECEDOR")]
        public string dsFornecedor { get; set; }

        [Column("DS_LINHA_DIGITAVEL")]
        public string dsLinhaDigitavel { get; set; }

        [Column("DS_NOME_EMPRESA")]
        public string dsNomeEmpresa { get; set; }

        [Column("DS_TEXTO_BOLETO")]
        public string dsTextoBoleto { get; set; }

        [Column("DS_UF_EMPRESA")]
        public string dsUfEmpresa { get; set; }

        [Column("DS_UF_FORNECEDOR")]
        public string dsUfFornecedor { get; set; }

        /// <summary>
        /// The dates are text, in whatever form the server's conversion to string gives. A caller
        /// that parses them must use that form, and string comparison orders them correctly only
        /// when the form puts the year first.
        /// </summary>
        [Column("DT_EMISSAO")]
        public string dtEmissao { get; set; }

        [Column("DT_GERACAO_REMESSA")]
        public string dtGeracaoRemessa { get; set; }

        [Column("DT_GEROU_DDA")]
        public string dtGerouDda { get; set; }

        [Column("DT_LANCAMENTO")]
        public string dtLancamento { get; set; }

        [Column("DT_VENCIMENTO")]
        public string dtVencimento { get; set; }

        [Column("EMAIL_FORNECEDOR")]
        public string emailFornecedor { get; set; }

        /// <summary>
        /// Check digits are held apart from their numbers, for example NR_AGENCIA_DV_EMPRESA beside
        /// NR_AGENCIA_EMPRESA. A full number is built by joining the two members.
        /// </summary>
        [Column("NR_AGENCIA_DV_EMPRESA")]
        public string nrAgenciaDvEmpresa { get; set; }

        [Column("NR_AGENCIA_EMPRESA")]
        public string nrAgenciaEmpresa { get; set; }

        [Column("NR_AGENCIA_FORNECEDOR")]
        public string nrAgenciaFornecedor { get; set; }

        [Column("NR_BANCO_DV_EMPRESA")]
        public string nrBancoDvEmpresa { get; set; }

        [Column("NR_BANCO_DV_FORNECEDOR")]
        public string nrBancoDvFornecedor { get; set; }

        [Column("NR_BANCO_EMPRESA")]
        public string nrBancoEmpresa { get; set; }

        [Column("NR_BANCO_FORNECEDOR")]
        public string nrBancoFornecedor { get; set; }

        [Column("NR_CAIXAPOSTAL_FORNECEDOR")]
        public string nrCaixapostalFornecedor { get; set; }

        [Column("NR_CEP_EMPRESA")]
        public string nrCepEmpresa { get; set; }

        [Column("NR_CEP_FORNECEDOR")]
        public string nrCepFornecedor { get; set; }

        [Column("NR_CONTA_FORNECEDOR")]
        public string nrContaFornecedor { get; set; }

        [Column("NR_CONTACORRENTE_DV_EMPRESA")]
        public string nrContacorrenteDvEmpresa { get; set; }

        [Column("NR_CONTACORRENTE_EMPRESA")]
        public string nrContacorrenteEmpresa { get; set; }

        [Column("NR_CONVENIO_DDA")]
        public string nrConvenioDda { get; set; }

        /// <summary>
        /// CPF and CNPJ share one text column per side, so any punctuation or length check depends
        /// on the stored text.
        /// </summary>
        [Column("NR_CPFCNPJ_EMPRESA")]
        public string nrCpfcnpjEmpresa { get; set; }

        [Column("NR_CPFCNPJ_FORNECEDOR")]
        public string nrCpfcnpjFornecedor { get; set; }

        [Column("NR_DOCUMENTO")]
        public string nrDocumento { get; set; }

        [Column("NR_DV")]
        public string nrDv { get; set; }

        [Column("NR_MODALIDADE_PAGAMENTO")]
        public string nrModalidadePagamento { get; set; }

        [Column("NR_NUMERO_EMPRESA")]
        public string nrNumeroEmpresa { get; set; }

        [Column("NR_NUMERO_FORNECEDOR")]
        public string nrNumeroFornecedor { get; set; }

        /// <summary>
        /// NR_PARCELA and NR_PARCELAS differ by one letter, and so do their members (nrParcela and
        /// nrParcelas). Take care not to swap them.
        /// </summary>
        [Column("NR_PARCELA")]
        public string nrParcela { get; set; }

        [Column("NR_PARCELAS")]
        public string nrParcelas { get; set; }

        /// <summary>
        /// This member's name ends in upper-case DDA, unlike the others. The Column attribute, not
        /// the name, decides the mapping.
        /// </summary>
        [Column("NUMERO_ULTIMA_REMESSA_DDA")]
        public string numeroUltimaRemessaDDA { get; set; }

        /// <summary>
        /// The VL_ amounts are text, so any arithmetic needs parsing first. The decimal separator
        /// is whatever the stored text holds.
        /// </summary>
        [Column("VL_DESCONTO_CALCULADO")]
        public string vlDescontoCalculado { get; set; }

        [Column("VL_JUROS_CALCULADO")]
        public string vlJurosCalculado { get; set; }

        [Column("VL_MULTA_CALCULADO")]
        public string vlMultaCalculado { get; set; }

        [Column("VL_PARCELA")]
        public string vlParcela { get; set; }

        [Column("VL_SALDO")]
        public string vlSaldo { get; set; }

        [Column("VL_TITULO")]
        public string vlTitulo { get; set; }

        /// <summary>
        /// The X_ flags are text as well, so a test on them compares strings rather than booleans.
        /// </summary>
        [Column("X_CONTA_DDA")]
        public string xContaDda { get; set; }

        [Column("X_CONTA_POUPANCA")]
        public string xContaPoupanca { get; set; }

        [Column("X_GERA_DDA")]
        public string xGeraDda { get; set; }

        [Column("X_GEROU_DDA")]
        public string xGerouDda { get; set; }

        [Column("X_GEROU_PARCELAS")]
        public string xGerouParcelas { get; set; }

        [Column("X_UTILIZA_CC_ENTIDADE")]
        public string xUtilizaCcEntidade { get; set; }

        [Column("X_UTILIZA_DDA_FORNECEDOR")]
        public string xUtilizaDdaFornecedor { get; set; }
    }
}
