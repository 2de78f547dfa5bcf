using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Protocol must parse as a Guid, or deserialization fails.
    /// </summary>
    public class RetornoCorrecaoDTo
    {
        public DadosRetornoCorrecaoDTo[] Data { get; set; }
        public string Message { get; set; }
        public Guid Protocol { get; set; }
    }
}
