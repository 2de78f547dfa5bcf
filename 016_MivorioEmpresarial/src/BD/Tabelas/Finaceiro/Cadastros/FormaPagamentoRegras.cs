using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// A payment term authorised for a customer, or for a seller when X_VENDEDOR is set
    /// (SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS, as 026's Get_Forma_Pagamento_Autorizada reads it).
    /// </summary>
    [Table("SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS")]
    public class FormaPagamentoAutorizada
    {
        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("CD_ITEM")]
        public int Item { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        [Column("DS_FORMA_PAGAMENTO")]
        public string DescricaoFormaPagamento { get; set; }

        [Column("X_VENDEDOR")]
        public bool Vendedor { get; set; }
    }

    /// <summary>A value-range discount of a payment term (TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS).</summary>
    [Table("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS")]
    public class FormaPagamentoDesconto
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        [Column("CD_ITEM")]
        public int Item { get; set; }
    }

    /// <summary>The financial settings of a branch (TBL_FINANCEIRO_CONFIGURACOES): the columns the payment rules read.</summary>
    [Table("TBL_FINANCEIRO_CONFIGURACOES")]
    public partial class FinanceiroConfiguracao
    {
        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>0 keeps the instalments on a change of term; 2 recalculates only for terms with X_VERIFICA_PARCELAS.</summary>
        [Column("NR_METODO_RECALCULAR_PARCELAS")]
        public int? MetodoRecalcularParcelas { get; set; }
    }
}
