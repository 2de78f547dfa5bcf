using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Imposto
{
    /// <summary>
    /// Informações relativas ao ICMS
    /// </summary>
    public class Impostos
    {
        /// <summary>
        /// Each ICMS variant is a separate nullable property; nothing here enforces that only one
        /// is set, so callers must choose which to fill.
        /// </summary>
        public ICMSTributado ICMSTributado { get; set; }
        public ICMSBaseReduzida ICMSBaseReduzida { get; set; }
        public ICMSIsento ICMSIsento { get; set; }
        public ICMSRetido ICMSRetido { get; set; }
        public ICMSOutros ICMSOutros { get; set; }
        public ICMSOutrasUF ICMSOutrasUF { get; set; }
        public ICMSSimplesNacional ICMSSimples { get; set; }
        /// <summary>
        /// Valor Total dos Tributos em Reais "Lei da Transparência dos Impostos"
        /// </summary>
        public decimal ValorTotalTributos { get; set; }
        /// <summary>
        /// Informações adicionais do Fisco
        /// </summary>
        public string InformacoesAdicionaisFisco { get; set; }
    }
}
