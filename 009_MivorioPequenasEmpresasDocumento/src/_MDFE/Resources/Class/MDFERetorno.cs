/*
 * Result holder pairing a list of message strings with XML nodes keyed by integer; the constructor
 * creates both empty, so neither starts null.
 */
using System.Collections.Generic;
using System.Xml;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class MDFERetorno
    {
        public MDFERetorno()
        {
            Mensagens = new List<string>();
            Xmls = new Dictionary<int, XmlNode>();
        }
        public List<string> Mensagens { get; set; }
        public Dictionary<int, XmlNode> Xmls { get; set; }
    }
}
