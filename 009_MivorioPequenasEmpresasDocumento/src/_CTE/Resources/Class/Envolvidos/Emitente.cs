/*
 * Issuer party: the inherited Pessoa data plus a CT-e Endereco, which stays null until assigned.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #107
    /// </summary>
    public class Emitente : Pessoa
    {
        public Endereco Endereco { get; set; }

        public Emitente()
        {

        }
    }
}
