namespace Mivorio.Empresarial.Negocios.Unimake.Nfe.DTo
{
    /// <summary>The authority's answer to one DC-e send or cancellation: its status code (cStat) and reason (xMotivo).</summary>
    public class RetornoIteracaoDceDTo
    {
        public int CStat { get; set; }
        public string XMotivo { get; set; }
        /// <summary>The protocol number (nProt) when the authority gave one.</summary>
        public string NumeroProtocolo { get; set; }
        /// <summary>The answer's XML as received.</summary>
        public string XmlRetorno { get; set; }
    }
}
