/*
 * Extends Pessoa with an Endereco; MDFETransmitir.Emitente holds one instance, and Endereco stays
 * null until a caller sets it.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class Emitente : Pessoa
    {       
        public Endereco Endereco { get; set; }
    }
}
