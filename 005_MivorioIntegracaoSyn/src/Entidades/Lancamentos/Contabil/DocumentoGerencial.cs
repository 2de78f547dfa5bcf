/*
 * Describes a management-accounting line, identifier "XX", with the entry nature, a cost-centre
 * code and the amount.
 */
using Mivorio.GeradorArquivoTexto;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil
{
    public class DocumentoGerencial : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "XX";

        /// <summary>
        /// Sets IgnorarFormatoString. The cost-centre code below is text here, while CentroCusto
        /// holds it as a nullable int.
        /// </summary>
        [ValorTexto(Indice = 2, IgnorarFormatoString = true)]
        public string NaturezaLancamento { get; set; }

        [ValorTexto(Indice = 3)]
        public string CodigoCentroCusto { get; set; }

        [ValorDecimal(Indice = 4)]
        public decimal ValorLancamentoGerencial { get; set; }

        public DocumentoGerencial() : base("", false, false)
        {
        }
    }
}
