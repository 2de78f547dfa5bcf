/*
 * Correction reply bound by name. Protocol must parse as a Guid, or deserialization fails.
 */
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoCorrecaoDTo
    {
        public DadosRetornoCorrecaoDTo[] Data { get; set; }

        public string Message { get; set; }

        public Guid Protocol { get; set; }
    }
}
