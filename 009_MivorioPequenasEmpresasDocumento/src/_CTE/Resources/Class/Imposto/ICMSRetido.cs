using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
    /// #563 Informar somente quando o TOMADOR for isento ou não contribuinte do ICMS.
    /// </summary>
    public class ICMSRetido : ICMS
    {
       
        /// <summary>
        /// Adds no members. Per the class comment, it is used only when the taker is exempt or not
        /// an ICMS contributor.
        /// </summary>
        public ICMSRetido()
        {
         
        }

    }
}
