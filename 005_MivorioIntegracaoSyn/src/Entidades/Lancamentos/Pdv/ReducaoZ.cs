/*
 * Models one Reducao Z line of the PDV export, tagged "D". It holds company and printer codes, the
 * posting date, first and last cupom numbers, two counters, then the gross, grand, net and ICMS
 * totals, and ends with a text observation at Indice 19.
 */
using Mivorio.GeradorArquivoTexto;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv
{
    public class ReducaoZ : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "D";

        [ValorTexto(Indice = 2)]
        public string CodigoEmpresa { get; set; }

        [ValorNumerico(Indice = 3)]
        public int CodigoReducaoZ { get; set; }

        [ValorNumerico(Indice = 4)]
        public int CodigoImpressoraFiscal { get; set; }

        /// <summary>
        /// Fully qualified because the file has no using for System. It is non-nullable, so it
        /// holds DateTime.MinValue unless assigned.
        /// </summary>
        [ValorData(Indice = 5)]
        public System.DateTime DataLancamentoFiscal { get; set; }

        /// <summary>
        /// Two separate ints with no check between them; for example, 120 and 135 are stored
        /// exactly as given.
        /// </summary>
        [ValorNumerico(Indice = 6)]
        public int CupomInicial { get; set; }

        [ValorNumerico(Indice = 7)]
        public int CupomFinal { get; set; }

        [ValorNumerico(Indice = 8)]
        public int ContadorReducaoZ { get; set; }

        [ValorNumerico(Indice = 9)]
        public int ContadorReinicioOperacao { get; set; }

        /// <summary>
        /// The totals numbered 10 to 18 are set independently; VendaLiquida is not derived here
        /// from TotalBruto or the ICMS adjustments.
        /// </summary>
        [ValorDecimal(Indice = 10)]
        public decimal TotalBruto { get; set; }

        [ValorDecimal(Indice = 11)]
        public decimal TotalGeral { get; set; }

        [ValorDecimal(Indice = 12)]
        public decimal VendaLiquida { get; set; }

        [ValorDecimal(Indice = 13)]
        public decimal ValorSubstituicaoTributariaICms { get; set; }

        [ValorDecimal(Indice = 14)]
        public decimal ValorIsentoIcms { get; set; }

        [ValorDecimal(Indice = 15)]
        public decimal ValorNaoIncienciaICms { get; set; }

        [ValorDecimal(Indice = 16)]
        public decimal ValorCanceladoIcms { get; set; }

        [ValorDecimal(Indice = 17)]
        public decimal ValorDescontoIcms { get; set; }

        [ValorDecimal(Indice = 18)]
        public decimal ValorAcrescimoIcms { get; set; }

        [ValorTexto(Indice = 19)]
        public string ObservacaoReducaoZ { get; set; }


        public ReducaoZ() : base("") { }
    }
}
