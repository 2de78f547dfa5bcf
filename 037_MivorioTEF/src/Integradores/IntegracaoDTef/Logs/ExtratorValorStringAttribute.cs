/*
 * Gives a property's width, in characters, within a fixed-width log line.
 */
using System;

namespace Mivorio.TEF.Integradores.IntegracaoDTef.Logs
{
    internal class ExtratorValorStringAttribute : Attribute
    {
        public int Indice { get; set; }
        public int Tamanho { get; set; }
    }
}
