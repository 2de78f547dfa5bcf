using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class NFERetorno
    {
        /// <summary>
        /// Informações no qual a aplicação Web retorna do processo 
        /// de envio do xml da nota para a SEFAZ
        /// </summary>
        public List<string> Mensagens { get; set; }

        /// <summary>
        /// Xml´s Retornado EX: [NFEChave, XmlString]
        /// </summary>
        public Dictionary<int, string> Xmls { get; set; }

        /// <summary>
        /// Inicializa as varaiveis necessárias
        /// </summary>
        public NFERetorno()
        {
            // Both collections start empty so callers can add messages and XMLs without null
            // checks.
            this.Mensagens = new List<string>();
            // Keyed by int, so each key holds one XML and adding a repeated key throws; an access
            // key longer than int cannot serve as the key directly.
            this.Xmls = new Dictionary<int, string>();
        }
    }
}
