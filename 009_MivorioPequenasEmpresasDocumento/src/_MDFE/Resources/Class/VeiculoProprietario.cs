/*
 * Plain holder of five owner strings and a TipoProprietario. The strings stay null, and Tipo keeps
 * the enum's zero value, until assigned.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{

    public class VeiculoProprietario
    {
        public string CnpjCpf { get; set; }
        public string RNTRC { get; set; }
        public string Nome { get; set; }
        public string IE { get; set; }
        public string UF { get; set; }

        public TipoProprietario Tipo { get; set; }
    }
}
