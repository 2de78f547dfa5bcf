using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// An import declaration as recorded in the program (TBL_DECLARACAO_IMPORTACAO, 026 DeclaracaoImportacaoViewModel), as far as
    /// the other notes read it: its number, registration date, freight and insurance.
    /// </summary>
    [Table("TBL_DECLARACAO_IMPORTACAO")]
    public class DeclaracaoImportacao
    {
        [Column("ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_FILIAL")]
        public int? CodigoFilial { get; set; }

        [Column("NR_DI")]
        public string NumeroDeclaracao { get; set; }

        [Column("DT_REGISTRO")]
        public DateTime? DataRegistro { get; set; }

        [Column("VL_FRETE")]
        public decimal ValorFrete { get; set; }

        [Column("VL_SEGURO")]
        public decimal ValorSeguro { get; set; }
    }
}
