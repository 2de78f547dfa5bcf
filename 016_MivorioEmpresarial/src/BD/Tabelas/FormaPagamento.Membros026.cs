using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The payment term's columns 026's screens read (its own SQL on TBL_FINANCEIRO_FORMAS_PAGAMENTO).</summary>
    public partial class FormaPagamento
    {
        [Column("NR_METODO_TITULOS_VENCIDO_FIM_SEMANA")]
        public int? MetodoTituloVencidoFimSemana { get; set; }

        /// <summary>Whether the instalments are detailed in the NF-e XML (X_DETALHAR_PARCELAS_XML_NFE).</summary>
        [Column("X_DETALHAR_PARCELAS_XML_NFE")]
        public bool DetalharParcelasXmlNfe { get; set; }

        /// <summary>A down payment value is asked for when the payment form is chosen (X_ENTRADA_VALOR).</summary>
        [Column("X_ENTRADA_VALOR")]
        public bool InformarValorEntrada { get; set; }
    }
}
