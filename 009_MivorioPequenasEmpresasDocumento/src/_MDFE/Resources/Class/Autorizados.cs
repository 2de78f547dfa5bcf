/*
 * Holds one CnpjCpf string; MDFETransmitir keeps a list of these in its Autorizados property.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class Autorizados
    {
        public string CnpjCpf { get; set; }
    }
}
