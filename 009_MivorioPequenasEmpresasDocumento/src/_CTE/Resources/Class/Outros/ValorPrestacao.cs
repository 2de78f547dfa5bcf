using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
    /// Service totals. Example: with V.Prest 1000 and vICMS 120, ValoreReceber is 880. Nothing here
    /// computes it from the components.
    /// </summary>
    public class ValorPrestacao
    {
        /// <summary>
        /// Valor total do serviço e prestação.
        /// </summary>
        public decimal ValorTotal { get; set; }

        /// <summary>
        /// Valor a Receber caso o ICMS esteja diferenciado tirar as parcelas. V.Rec = (V.Prest) - (vICMS + vICMSST+vICMSRetido+vCredPresumido + valorIcmsOutrosUF).
        /// </summary>
        public decimal ValoreReceber { get; set; }

        /// <summary>
        /// Componentes do valor da prestação.
        /// </summary>
        public List<ComponentesFrete> ComponentesFrete { get; set; }
        /// <summary>
        /// ComponentesFrete starts as null.
        /// </summary>
        public ValorPrestacao()
        {

        }

    }
}
