using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// The export data of a sales invoice (TBL_NOTAS_FATURAMENTO_EXPORTACAO, frm_Notas_Faturamento_Exportacao):
    /// per item of CD_LANCAMENTO the export declaration, its freight, insurance and goods values, and the
    /// key of the NF-e received for the export.
    /// </summary>
    [Table("TBL_NOTAS_FATURAMENTO_EXPORTACAO")]
    public class NotasVendaInformacoesExportacao
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("NR_DECLARACAO")]
        public string NumeroDeclaracao { get; set; }

        [Column("DT_DECLARACAO")]
        public DateTime? DataDeclaracao { get; set; }

        [Column("VL_FRETE")]
        public decimal ValorFrete { get; set; }

        [Column("VL_SEGURO")]
        public decimal ValorSeguro { get; set; }

        [Column("VL_MERCADORIAS")]
        public decimal ValorMercadorias { get; set; }

        [Column("NR_CHAVE_NFE")]
        public string NumeroChaveNfe { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }
    }

    /// <summary>
    /// The import data of another note (TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO, frm_Outras_Notas_Informacao_Importacao):
    /// per item of CD_NOTA the import declaration with its freight, insurance and goods values.
    /// </summary>
    [Table("TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO")]
    public class OutrasNotasInformacoesImportacao
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_NOTA")]
        public int CodigoNota { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("NR_DECLARACAO")]
        public string NumeroDeclaracao { get; set; }

        [Column("NR_FATURA")]
        public string NumeroFatura { get; set; }

        [Column("CD_MOEDA")]
        public int? CodigoMoeda { get; set; }

        [Column("VL_COTACAO_MOEDA")]
        public decimal? ValorCotacaoMoeda { get; set; }

        [Column("VL_FRETE")]
        public decimal ValorFrete { get; set; }

        [Column("VL_SEGURO")]
        public decimal ValorSeguro { get; set; }

        [Column("VL_MERCADORIAS")]
        public decimal ValorMercadorias { get; set; }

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
