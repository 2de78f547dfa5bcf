/*
 * Pairs a document key with its list of transport units; the constructor creates that list empty,
 * so units can be added straight away.
 */
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract
{
    public class Documento
    {
        public Documento()
        {
            UnidadeTransporte = new List<UnidadeTransporte>();
        }
        public string Chave { get; set; }
        public List<UnidadeTransporte> UnidadeTransporte { get; set; }
    }
}
