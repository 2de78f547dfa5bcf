/*
 * Inherits every ICMS field unchanged, unlike ICMSOutrasUF, which declares its own smaller set
 * instead of deriving from ICMS.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
    /// #579
    /// </summary>
    public class ICMSOutros : ICMS
    {

        public ICMSOutros()
        {
           
        }
    }
}
