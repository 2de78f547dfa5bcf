/*
 * Plain data holders with virtual auto-properties and no logic: clsSegmentoC groups an INSS
 * amount, credited-account and CNAB text, and control, service, payment and substitution parts,
 * while clsPagamento carries tax, other-deduction and other-addition amounts as doubles.
 */
using dalroLor_DDA.Layout.ControleServico;

namespace dalroLor_DDA.ServicosBancarios.Segmento_C
{
    public class clsPagamento
    {
        public virtual double IR { get; set; }

        public virtual double INSS { get; set; }

        public virtual double IOF { get; set; }

        public virtual double ISS { get; set; }

        public virtual double OutrasDeducoes { get; set; }

        public virtual double OutrosAcrecimos { get; set; }
    }

    public class clsSegmentoC
    {
        public virtual double ValorINSS { get; set; }

        public virtual string ContaPagamentoCreditada { get; set; }

        public virtual string CNAB { get; set; }

        public virtual clsControle Controle { get; set; }

        public virtual clsServico Servico { get; set; }

        public virtual clsPagamento Pagamento { get; set; }

        public virtual clsSubstituicao Substituicao { get; set; }
    }
}
