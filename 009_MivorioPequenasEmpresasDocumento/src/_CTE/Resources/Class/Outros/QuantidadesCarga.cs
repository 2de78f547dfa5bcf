using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
    /// One measured quantity of the cargo. Quantidade is read together with the unit and
    /// TipodaMedida.
    /// </summary>
    public class QuantidadesCarga
    {
        /// <summary>
        /// Código da unidade.
        /// </summary>
        public UnidadesCarga UnidadeCarga { get; set; }

        /// <summary>
        /// Tipo da medida : PESO CUBADO, PESO BASE DE CALCULO, PESO AFERIDO, KG, TON, UND, CAIXA
        /// </summary>
        public string TipodaMedida { get; set; }

        /// <summary>
        /// Quantidade (ex: 560 KG, 13UND).
        /// </summary>
        public decimal Quantidade { get; set; }

        /// <summary>
        /// Quantidade defaults to zero.
        /// </summary>
        public QuantidadesCarga()
        {

        }
    }
}
