using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
    /// #569 Caso o valor da Alíquota Efetiva do ICMS seja diferente de zeros, preencher esta tag quando utilizar o recurso de ST por não ser possível identificar, pelo cadastro, o contribuinte substituto. 
    /// Esta alíquota será subtraída do Valor do Frete para fins de composição do valor da prestação do serviço, conforme dispositivo legal.
    /// </summary>
    public class ICMSBaseReduzida : ICMS
    {

        /// <summary>
        /// Adds no members. All data comes from the base ICMS class, and the subtype only selects
        /// which ICMS group this is.
        /// </summary>
        public ICMSBaseReduzida()
        {
            
        }

    }
}
