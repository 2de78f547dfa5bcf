/*
 * Adds no members to ICMS, so only its runtime type sets it apart from the other ICMS subclasses.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
    /// #535
    /// </summary>
    public class ICMSIsento : ICMS
    {
       
        public ICMSIsento()
        {
           
        }  

    }
}
