/*
 * Describes one cargo unit by type, identifier and quantity, with its own Lacre list created empty
 * in the constructor; UnidadeTransporte holds a list of these.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class UnidadeCarga
    {
        public UnidadeCarga()
        {
            Lacre = new List<Lacre>();
        }

        public TipoUnidadeCarga TipoUnidadeCarga { get; set; }
        public string Identificacao { get; set; }
        public List<Lacre> Lacre { get; set; }
        public double Quantidade { get; set; }
    }
}
