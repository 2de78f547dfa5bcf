/*
 * Data holders with no logic of their own: a discharge municipality that groups three document
 * lists, two Documento subtypes that each add a CodigoBarra string, a Condutor with Nome and CPF,
 * and a Lacre holding a single numero.
 */
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class MunicipioDescarga : Municipio
    {
        /// <summary>
        /// Each list starts empty rather than null, so callers can Add items straight away, though
        /// any setter may later replace a list, null included.
        /// </summary>
        public MunicipioDescarga()
        {
            Cte = new List<CteInf>();
            Nfe = new List<NfeInf>();
            Mdfe = new List<Documento>();
        }
        public List<CteInf> Cte { get; set; }
        public List<NfeInf> Nfe { get; set; }
        public List<Documento> Mdfe { get; set; }
    }
    public class CteInf : Documento
    {
        public string CodigoBarra { get; set; }
    }

    public class NfeInf : Documento
    {
        public string CodigoBarra { get; set; }
    }

    public class Condutor
    {
        public string Nome { get; set; }
        public string CPF { get; set; }
    }

    public class Lacre
    {
        public string numero { get; set; }

    }
}
