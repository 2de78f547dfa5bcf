/*
 * Adds a MunicipioUF to the fields inherited from EnderecoBasico; Emitente uses this type for its
 * address, and Municipio stays null until assigned.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class Endereco : EnderecoBasico
    {       
        public MunicipioUF Municipio { get; set; }
    }
}
