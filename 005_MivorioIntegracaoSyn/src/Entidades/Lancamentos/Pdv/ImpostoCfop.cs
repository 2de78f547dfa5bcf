/*
 * Carries one per-CFOP tax summary line of the PDV export, tagged "G" here, where the NfceCfe
 * class of the same name uses "D". Its fields 2 to 9 match that class.
 */
using Mivorio.GeradorArquivoTexto;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv
{
    public class ImpostoCfop : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "G";

        [ValorNumerico(Indice = 2)]
        public int CodigoNatureza { get; set; }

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

        /// <summary>
        /// The last of the six non-nullable decimals numbered 4 to 9; any of them left unset holds
        /// 0.
        /// </summary>
        [ValorDecimal(Indice = 9)]
        public decimal OutrosImposto { get; set; }


        public ImpostoCfop() : base("") { }
    }
}
