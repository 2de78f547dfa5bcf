/*
 * Describes a per-product federal-tax line, identifier "F". It carries PIS and COFINS revenue,
 * base, quantity, situation codes, rates, values and credit types. None of its attributes sets an
 * Indice.
 */
using Mivorio.GeradorArquivoTexto;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class ImpostoFederal : ConteudoLinha
    {
        /// <summary>
        /// Unlike the other identifiers, this one has a setter and sets IgnorarFormatoString, so
        /// callers can replace the "F" default.
        /// </summary>
        [ValorTexto(IgnorarFormatoString = true)]
        public string Identificador { get; set; } = "F";

        [ValorNumerico]
        public int Sequencia { get; set; }

        [ValorTexto]
        public string CodigoProduto { get; set; }

        [ValorNumerico]
        public int CodigoCfop { get; set; }

        [ValorDecimal]
        public decimal ReceitaPisCofins { get; set; }

        [ValorDecimal]
        public decimal BaseCalculoPisCofins { get; set; }

        /// <summary>
        /// Quantity uses Precisao = 6 and the PIS and COFINS values use Precisao = 5; the other
        /// decimals keep the default.
        /// </summary>
        [ValorDecimal(Precisao = 6)]
        public decimal Quantidade { get; set; }

        /// <summary>
        /// Nullable, so a product without a PIS situation code can leave it null; the COFINS code
        /// works the same way.
        /// </summary>
        [ValorNumerico]
        public int? CodigoSituacaoTributariaPis { get; set; }

        [ValorDecimal]
        public decimal AliquotaPis { get; set; }

        [ValorDecimal(Precisao = 5)]
        public decimal ValorPis { get; set; }

        [ValorTexto]
        public string TipoCreditoPis { get; set; }

        [ValorNumerico]
        public int? CodigoSituacaoTributariaCofins { get; set; }

        [ValorDecimal]
        public decimal AliquotaCofins { get; set; }

        [ValorDecimal(Precisao = 5)]
        public decimal ValorCofins { get; set; }

        [ValorTexto]
        public string TipoCreditoCofins { get; set; }

        public ImpostoFederal() : base("", false, false)
        {
        }
    }
}
