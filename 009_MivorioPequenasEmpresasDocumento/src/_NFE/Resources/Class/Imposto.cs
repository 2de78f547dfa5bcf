/*
 * Groups the taxes of one item: an approximate total value plus separate ICMS, IPI, import,
 * PIS/COFINS and ISSQN records, each set on its own.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class Imposto
    {
        public decimal ValorTotalAproximado { get; set; }
        public TributacaoICMS TributacaoICMS { get; set; }
        public TributacaoIPI TributacaoIPI { get; set; }
        public TributacaoImportacao TributacaoImportacao { get; set; }
        public TributacaoPISCOFINS TributacaoPISCOFINS { get; set; }
        public ISSQN ISSQN { get; set; }
    }
}
