/*
 * Describes a transport unit by type, identifier and quantity. It owns both its Lacre entries and
 * the UnidadeCarga entries nested inside it, and the constructor creates both lists empty so they
 * can be appended to directly.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class UnidadeTransporte
    {
        public UnidadeTransporte()
        {
            Lacre = new List<Lacre>();
            UnidadeCarga = new List<UnidadeCarga>();
        }

        public TipoUnidadeTransporte Tipo { get; set; }
        public string Identificacao { get; set; }
        public List<Lacre> Lacre { get; set; }
        public List<UnidadeCarga> UnidadeCarga { get; set; }
        public double Quantidade { get; set; }
    }
}
