/*
 * Carries one per-CFOP tax summary line, tagged "D" in this namespace. It holds a nature code, a
 * tax type code and six decimal amounts numbered 4 to 9, and any amount left unset holds 0.
 */
using Mivorio.GeradorArquivoTexto;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe
{
    public class ImpostoCfop : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "D";

        [ValorNumerico(Indice = 2)]
        public int CodigoNatureza { get; set; }

        /// <summary>
        /// A bare int, so any value is accepted; nothing here limits it to a set of known tax
        /// codes.
        /// </summary>
        [ValorNumerico(Indice = 3)]
        public int TipoImposto { get; set; }

        [ValorDecimal(Indice = 4)]
        public decimal ValorContabilImposto { get; set; }

        [ValorDecimal(Indice = 5)]
        public decimal BaseCalculoImposto { get; set; }

        [ValorDecimal(Indice = 6)]
        public decimal AliquotaImposto { get; set; }

        [ValorDecimal(Indice = 7)]
        public decimal ValorImposto { get; set; }

        [ValorDecimal(Indice = 8)]
        public decimal IsentasImposto { get; set; }

        [ValorDecimal(Indice = 9)]
        public decimal OutrosImposto { get; set; }

        public ImpostoCfop() : base("")
        {
        }
    }
}
