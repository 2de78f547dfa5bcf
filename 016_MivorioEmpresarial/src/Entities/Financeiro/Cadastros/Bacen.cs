using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Financeiro.Cadastros
{
    /// <summary>A bank of the central bank's list (TBL_FINANCEIRO_CONTA_CORRENTE_BACEN): its number and name.</summary>
    [Table("TBL_FINANCEIRO_CONTA_CORRENTE_BACEN")]
    public class Bacen
    {
        [Column("CD_BACEN"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("NR_BANCO")]
        public int NumeroBanco { get; set; }

        [Column("DS_BANCO")]
        public string DescricaoBanco { get; set; }
    }

    /// <summary>
    /// A bank's return occurrence of a slip (TBL_FINANCEIRO_BOLETOS_OCORRENCIAS, frm_Financeiro_Convenios_Ocorrencias):
    /// the bank's code for it, whether it settles the title and the situation it sets.
    /// </summary>
    [Table("TBL_FINANCEIRO_BOLETOS_OCORRENCIAS")]
    public class FinanceiroBoletosOcorrencias
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_OCORRENCIA")]
        public string CodigoOcorrencia { get; set; }

        [Column("DS_OCORRENCIA")]
        public string DescricaoOcorrencia { get; set; }

        [Column("NR_BANCO")]
        public int NumeroBanco { get; set; }

        [Column("NR_ATRIBUIR_SITUACAO")]
        public int? NumeroAtribuirSituacao { get; set; }

        [Column("X_BAIXAR_TITULO")]
        public bool IsBaixarTitulo { get; set; }
    }
}
