using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>A cheque the company issued (TBL_FINANCEIRO_CHEQUES_EMITIDOS), a document whose copy is dated by the accounting period.</summary>
    [Table("TBL_FINANCEIRO_CHEQUES_EMITIDOS")]
    public class ChequeEmitido
    {
        [Column("CD_LANCAMENTO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }
    }

    /// <summary>A cheque the company received (TBL_FINANCEIRO_CHEQUES_RECEBIDOS), a document whose copy is dated by the accounting period.</summary>
    [Table("TBL_FINANCEIRO_CHEQUES_RECEBIDOS")]
    public class ChequeRecebido
    {
        [Column("CD_LANCAMENTO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }
    }
}
