/*
 * Models one item line of the NF-e/CFe export, tagged "E". It holds quantity and price, then ICMS,
 * IPI, ISS and SubstituicaoTributaria blocks, each with base, rate, value, exempt and other
 * amounts, and finally discount, freight and related charges. Properties are numbered by Indice
 * from 1 to 42, each used once. The declaration order departs from that numbering at
 * IndicadorMovimentoItem, which sits between 34 and 35 but carries 41.
 */
using Mivorio.GeradorArquivoTexto;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe
{
    public class DetalhamentoDocumentoFiscal : ConteudoLinha
    {
        /// <summary>
        /// Fixed at "E" by a get-only initializer. The Pdv item line uses "H" for a layout with the
        /// same fields and numbers.
        /// </summary>
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "E";

        [ValorNumerico(Indice = 2)]
        public int Sequencia { get; set; }

        [ValorNumerico(Indice = 3)]
        public int Natureza { get; set; }

        [ValorTexto(Indice = 4)]
        public string Produto { get; set; }

        [ValorTexto(Indice = 5)]
        public string UnidadeMedida { get; set; }

        /// <summary>
        /// These three amounts are set independently, and nothing here derives the total. For a
        /// quantity of 3 at 2.50, the caller must store 7.50 in ValorTotal itself.
        /// </summary>
        [ValorDecimal(Indice = 6)]
        public decimal Quantidade { get; set; }

        [ValorDecimal(Indice = 7)]
        public decimal ValorUnitario { get; set; }

        [ValorDecimal(Indice = 8)]
        public decimal ValorTotal { get; set; }

        [ValorTexto(Indice = 9)]
        public string CodigoSubstituicaoTributaria { get; set; }

        /// <summary>
        /// Each tax block follows the same five-field pattern; for ICMS these are Indice 10 to 14,
        /// and unset amounts stay 0.
        /// </summary>
        [ValorDecimal(Indice = 10)]
        public decimal BaseCalculoIcms { get; set; }

        [ValorDecimal(Indice = 11)]
        public decimal AliquotaIcms { get; set; }

        [ValorDecimal(Indice = 12)]
        public decimal ValorIcms { get; set; }

        [ValorDecimal(Indice = 13)]
        public decimal IsentaIcms { get; set; }

        [ValorDecimal(Indice = 14)]
        public decimal OutrasIcms { get; set; }

        /// <summary>
        /// The situation codes for IPI and ISS are nullable ints, while the amounts in each block
        /// are non-nullable decimals.
        /// </summary>
        [ValorNumerico(Indice = 15)]
        public int? CodigoSituacaoTributariaIpi { get; set; }

        [ValorDecimal(Indice = 16)]
        public decimal BaseCalculoIpi { get; set; }

        [ValorDecimal(Indice = 17)]
        public decimal AliquotaIpi { get; set; }

        [ValorDecimal(Indice = 18)]
        public decimal ValorIpi { get; set; }

        [ValorDecimal(Indice = 19)]
        public decimal IsentasIpi { get; set; }

        [ValorDecimal(Indice = 20)]
        public decimal OutrasIpi { get; set; }

        [ValorNumerico(Indice = 21)]
        public int? CodigoSituacaoTributariaIss { get; set; }

        [ValorDecimal(Indice = 22)]
        public decimal BaseCalculoIss { get; set; }

        [ValorDecimal(Indice = 23)]
        public decimal AliquotaIss { get; set; }

        [ValorDecimal(Indice = 24)]
        public decimal ValorIss { get; set; }

        [ValorDecimal(Indice = 25)]
        public decimal IsentaIss { get; set; }

        [ValorDecimal(Indice = 26)]
        public decimal OutrasIss { get; set; }

        [ValorDecimal(Indice = 27)]
        public int? CodigoSituacaoTributariaIcms { get; set; }

        [ValorDecimal(Indice = 28)]
        public decimal BaseCalculoSituacaoTributaria { get; set; }

        [ValorDecimal(Indice = 29)]
        public decimal AliquotaSubstituicaoTributaria { get; set; }

        [ValorDecimal(Indice = 30)]
        public decimal ValorSubstituicaoTributaria { get; set; }

        [ValorDecimal(Indice = 31)]
        public decimal IsentaSubstituicaoTributaria { get; set; }

        [ValorDecimal(Indice = 32)]
        public decimal OutrasSubstituicaoTributaria { get; set; }

        [ValorDecimal(Indice = 33)]
        public decimal ValorDesconto { get; set; }

        [ValorDecimal(Indice = 34)]
        public decimal ValorDespesaAcessoria { get; set; }

        /// <summary>
        /// Get-only and fixed at "0". It is declared between the fields numbered 34 and 35, but its
        /// Indice of 41 places it between AbatimentoNaoTributado (40) and IndicadorNaturezaFrete
        /// (42).
        /// </summary>
        [ValorTexto(Indice = 41)]
        public string IndicadorMovimentoItem { get; } = "0";

        /// <summary>
        /// Both counts are nullable, so they can be left without a value. The freight, toll and
        /// insurance decimals that follow hold 0 instead.
        /// </summary>
        [ValorNumerico(Indice = 35)]
        public int? TipoEstoque { get; set; }

        [ValorNumerico(Indice = 36)]
        public int? QuantidadeSeloControleIpi { get; set; }

        [ValorDecimal(Indice = 37)]
        public decimal ValorFrete { get; set; }

        [ValorDecimal(Indice = 38)]
        public decimal ValorPedagio { get; set; }

        [ValorDecimal(Indice = 39)]
        public decimal ValorSeguro { get; set; }

        [ValorDecimal(Indice = 40)]
        public decimal AbatimentoNaoTributado { get; set; }

        [ValorNumerico(Indice = 42)]
        public int? IndicadorNaturezaFrete { get; set; }

        /// <summary>
        /// Parameterless so the line can be built with an object initializer; it forwards an empty
        /// string to ConteudoLinha.
        /// </summary>
        public DetalhamentoDocumentoFiscal() : base("") { }
    }
}
