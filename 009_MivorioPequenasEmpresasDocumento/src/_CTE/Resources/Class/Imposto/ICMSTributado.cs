/*
 * Empty ICMS subclass; its fields, such as BasedeCalculo and AliquotaICMS, come from ICMS and
 * default to zero.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
    /// #526
    /// </summary>
    public class ICMSTributado : ICMS
    {
      
        public ICMSTributado()
        {
          
        }

    }
}
