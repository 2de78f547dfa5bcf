using System.Collections.Generic;

namespace dalroLor_DDA.Arquivo.Banco
{
    /// <summary>
    /// Groups raw record lines by segment type, with one separate string list for each of the five
    /// segments.
    /// </summary>
    internal struct ListaSegmentos
    {
        public List<string> ListaSegmentoA;
        public List<string> ListaSegmentoJ;
        public List<string> ListaSegmentoJ52;
        public List<string> ListaSegmentoN;
        public List<string> ListaSegmentoO;
    }
}
