/*
 * Maps a freight bill (CT-e) header to linq2db and exposes its company, branch, issue date,
 * document number and series through Ifiltros, so the Syn integration can filter it like the other
 * document tables. Its key is not an identity, so InserirOuAtualizarObjeto updates by Codigo,
 * inserts when no row matched, and returns Codigo.
 */
using LinqToDB.Mapping;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Freight bill, CT-e (TBL_TRANSPORTES_CONHECIMENTO_FRETE).</summary>
    [Table("TBL_TRANSPORTES_CONHECIMENTO_FRETE")]
    public partial class CTETransportesConhecimentoFrete : Ifiltros
    {
        /// <summary>
        /// The instalments in TBL_TRANSPORTES_CONHECIMENTO_FRETE_PARCELAS point back to the bill
        /// through this same column (CTEFreteParcelas.CodigoConhecimento).
        /// </summary>
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("NR_ALIQUOTA_ICMS")]
        public decimal AliquotaICMS { get; set; }

        [Column("CD_CIDADE_DESTINO")]
        public int CodigoCidadeDestino { get; set; }

        [Column("CD_CIDADE_ORIGEM")]
        public int CodigoCidadeOrigem { get; set; }

        [Column("CD_CME")]
        public int CodigoCme { get; set; }

        [Column("CD_DESTINATARIO")]
        public int CodigoDestinatario { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        [Column("CD_FRETE")]
        public int CodigoFrete { get; set; }

        /// <summary>
        /// There are two series columns: this one is an integer code, while CodigoSerieNota is the
        /// text that Ifiltros.CodigoSerieNota returns.
        /// </summary>
        [Column("CD_SERIE_NF")]
        public int CodigoSerieNF { get; set; }

        [Column("CD_SERIE_NOTA")]
        public string CodigoSerieNota { get; set; }

        /// <summary>
        /// The column stores the number of the EStatusLancamento value, and linq2db converts
        /// between the enum and that number.
        /// </summary>
        [Column("CD_STATUS")]
        public EStatusLancamento CodigoStatusCte { get; set; }

        [Column("CD_STATUS_CTE_RETORNO")]
        public int? CodigoStatusCteRetorno { get; set; }

        [Column("DS_COMPLEMENTO")]
        public string Complemento { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        /// <summary>
        /// Nullable because Ifiltros.DataEmissao is declared as DateTime?, so a bill without an
        /// issue date is still a valid row.
        /// </summary>
        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }

        [Column("DS_CFOP")]
        public string DescricaoCfop { get; set; }

        [Column("NR_CHAVE_CTE")]
        public string NumeroChaveCTE { get; set; }

        /// <summary>
        /// Text, as Ifiltros.NumeroDocumento requires, unlike the Syn log, which keeps NR_DOCUMENTO
        /// as a number.
        /// </summary>
        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }

        [Column("NR_PERCENTUAL_COFINS")]
        public decimal PercentualCofins { get; set; }

        [Column("NR_PERCENTUAL_PIS")]
        public decimal PorcentagemPis { get; set; }

        [Column("VL_BASE_ICMS")]
        public decimal ValorBaseIcms { get; set; }

        [Column("VL_COFINS")]
        public decimal ValorCofins { get; set; }

        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }

        [Column("VL_FRETE")]
        public decimal ValorFrete { get; set; }

        [Column("VL_ICMS")]
        public decimal ValorIcms { get; set; }

        [Column("VL_PEDAGIO")]
        public decimal ValorPedagio { get; set; }

        [Column("VL_PIS")]
        public decimal ValorPis { get; set; }

        [Column("VL_SEGURO")]
        public decimal ValorSeguro { get; set; }

        [Column("VL_TOTAL")]
        public decimal ValorTotal { get; set; }
    }
}
