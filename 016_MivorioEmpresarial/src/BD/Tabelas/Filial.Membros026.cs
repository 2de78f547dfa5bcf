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
    }
}
