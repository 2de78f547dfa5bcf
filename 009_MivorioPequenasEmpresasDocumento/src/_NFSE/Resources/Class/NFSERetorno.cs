using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class NFSERetorno
    {
        public NFSERetorno()
        {
            Mensagens = new Dictionary<string, string>();
        }
        public string Protocolo { get; set; }
        public string Xml { get; set; }
        public string XmlConsulta { get; set; }
        public Dictionary<string, string> Mensagens { get; set; }
    }
}
