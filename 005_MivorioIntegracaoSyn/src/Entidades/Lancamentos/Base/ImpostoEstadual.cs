/*
 * Describes a per-product state-tax line, identifier "J". It ties a product sequence and code to
 * an anticipation code, a CFOP and a fiscal operation code, with the ICMS-ST base and value,
 * tagged Indice 1 to 8.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class ImpostoEstadual : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "J";

        [ValorNumerico(Indice = 2)]
        public int Sequencia { get; set; }

        [ValorTexto(Indice = 3)]
        public string CodigoProduto { get; set; }

        /// <summary>
        /// CodigosAntecipacao here and CodigosOperacoes below are enums passed through
        /// ValorNumerico.
        /// </summary>
        [ValorNumerico(Indice = 4)]
        public CodigosAntecipacao CodigoAntecipacao { get; set; }

        [ValorNumerico(Indice = 5)]
        public int CodigoCfop { get; set; }

        [ValorNumerico(Indice = 6)]
        public CodigosOperacoes CodigoOperacaoFiscal { get; set; }

        [ValorDecimal(Indice = 7)]
        public decimal BaseCalculoIcmsSt { get; set; }

        [ValorDecimal(Indice = 8)]
        public decimal ValorIcmsSt { get; set; }

        public ImpostoEstadual() : base("", false, false)
        {
        }
    }
}
