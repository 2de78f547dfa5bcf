using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Finaceiro
{
    /// <summary>A bank-slip agreement (TBL_FINANCEIRO_BOLETOS_CONVENIOS): its remittance layout version and whether the bank issues the slips.</summary>
    [Table("TBL_FINANCEIRO_BOLETOS_CONVENIOS")]
    public class BoletoConvenio
    {
        [Column("CD_CONVENIO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("NR_VERSAO_LAYOUT")]
        public string NumeroVersaoLayout { get; set; }

        [Column("X_BANCO_EMITE_BOLETO")]
        public bool BoolBancoEmiteBoleto { get; set; }
    }
}
