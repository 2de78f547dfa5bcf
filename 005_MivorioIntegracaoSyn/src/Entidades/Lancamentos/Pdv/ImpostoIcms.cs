/*
 * Describes one ICMS totalizer line, tagged "E", with rate, base and value as decimals numbered 2
 * to 4.
 */
using Mivorio.GeradorArquivoTexto;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv
{
    public class ImpostoIcms : ConteudoLinha
    {
        /// <summary>
        /// The only attribute in these files that also sets PosicaoInicial and PosicaoFinal, both
        /// to 1.
        /// </summary>
        [ValorTexto(Indice = 1, PosicaoInicial = 1, PosicaoFinal = 1)]
        public string Identificador { get; } = "E";

        [ValorDecimal(Indice = 2)]
        public decimal AliquotaIcms { get; set; }

        [ValorDecimal(Indice = 3)]
        public decimal BaseCalculoIcms { get; set; }

        [ValorDecimal(Indice = 4)]
        public decimal ValorIcms { get; set; }

        public ImpostoIcms() : base("") { }
    }
}
