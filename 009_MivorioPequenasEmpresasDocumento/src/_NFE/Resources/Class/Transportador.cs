/*
 * Carrier party: it inherits the Pessoa fields and adds one Endereco address.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class Transportador : Pessoa
    {
        public Endereco Endereco { get; set; }
    }
}
