using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The branch's columns 026's screens read (its own SQL on TBL_EMPRESAS_FILIAIS).</summary>
    public partial class Filial
    {
        [Column("NR_CASAS_DECIMAIS_QUANTIDADES")]
        public int? CasasDecimaisQuantidade { get; set; }

        [Column("CD_CONTA_CORRENTE_DEVOLUCAO")]
        public int? CodigoContaCorrenteDevolucao { get; set; }

        [Column("CD_HISTORICO_DEVOLUCAO")]
        public int? CodigoHistoricoDevolucao { get; set; }

        /// <summary>How the branch computes costs (0: none; 2 leaves out the cost centre screens).</summary>
        [Column("NR_REGIME_APURACAO_CUSTOS")]
        public int NumeroRegimeApuracaoCustos { get; set; }

        /// <summary>The branch posts with the standard chart of accounts of the accounting integration (1; frm_Filial stores its choice's index).</summary>
        [Column("X_PLANO_PADRAO_INTEGRACAO_CONTABIL")]
        public int PlanoPadraoIntegracaoContabil { get; set; }

        /// <summary>The branch's name (<see cref="Descricao"/>, DS_FILIAL) under the names 026's screens read.</summary>
        [NotColumn]
        public string DescricaoFilial => Descricao;

        /// <summary>The branch's name (<see cref="Descricao"/>, DS_FILIAL).</summary>
        [NotColumn]
        public string NomeFilial => Descricao;
    }
}
