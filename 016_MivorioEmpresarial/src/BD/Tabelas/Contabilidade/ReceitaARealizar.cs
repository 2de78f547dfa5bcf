using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>
    /// A revenue to be realised (TBL_RECEITA_REALIZAR, frm_Receita_Realizar): its value for a period of a branch,
    /// entity, cost centre and management account, compared with what was realised.
    /// </summary>
    [Table("TBL_RECEITA_REALIZAR")]
    public class ReceitaARealizar
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_ENTIDADE")]
        public int? CodigoEntidade { get; set; }

        [Column("CD_CENTRO_CUSTO")]
        public int? CodigoCentroCusto { get; set; }

        [Column("CD_CONTA_GERENCIAL")]
        public int? CodigoContaGerencial { get; set; }

        [Column("DT_INICIO")]
        public DateTime? DataInicio { get; set; }

        [Column("DT_FIM")]
        public DateTime? DataFim { get; set; }

        [Column("VL_RECEITA_REALIZAR")]
        public decimal ValorReceitaRealizar { get; set; }
    }
}
