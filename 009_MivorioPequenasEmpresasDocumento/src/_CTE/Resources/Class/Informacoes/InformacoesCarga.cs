using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Groups the cargo data of a normal CT-e. The constructor leaves every member at its default,
    /// so QuantidadesCarga starts as null and must be assigned before items are added.
    /// </summary>
    public class InformacoesCarga
    {

        /// <summary>
        /// Valor total da carga.
        /// </summary>
        public decimal ValorTotalCarga { get; set; }

        /// <summary>
        /// Produto preponderante da carga
        /// </summary>
        public string ProdutoPredominante { get; set; }

        /// <summary>
        /// Outras características da carga.
        /// </summary>
        public string OutrasCaracteristicasCarga { get; set; }

        /// <summary>
        /// Informações das quantidades da carga.
        /// </summary>
        public List<QuantidadesCarga> QuantidadesCarga { get; set; }


        /// <summary>
        /// Leaves QuantidadesCarga null and ValorTotalCarga at zero.
        /// </summary>
        public InformacoesCarga()
        {

        }

    }
}
