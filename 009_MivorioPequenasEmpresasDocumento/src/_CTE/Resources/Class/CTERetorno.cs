/*
 * Collects the results of a CTE operation in three string lists: messages, protocols and XML. The
 * constructor starts each list empty, so callers can append without null checks.
 */
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class
{
    public class CTERetorno
    {
        public List<string> Mensagens { get; set; }
        public List<string> Protocolos { get; set; }
        public List<string> Xmls { get; set; }
        public CTERetorno()
        {
            Mensagens = new List<string>();
            Protocolos = new List<string>();
            Xmls = new List<string>();
        }
    }
}
