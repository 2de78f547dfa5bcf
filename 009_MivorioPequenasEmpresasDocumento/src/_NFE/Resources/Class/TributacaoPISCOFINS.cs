using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe para informar os dados da Tributação dos Impostos PIS e COFINS
    /// </summary>
    public class TributacaoPISCOFINS
    {
        /// <summary>
        /// Código da Situação Tributária do PIS e COFINS
        /// </summary>
        public CodigoSituacaoTributariaPISCOFINS CodigoSituacaoTributacaoPISCOFINS { get; set; }

        /// <summary>
        /// Valor da Base de Calculo do PIS e COFINS
        /// </summary>
        public decimal ValorBaseCalculo { get; set; }

        /// <summary>
        /// Aliquota em Porcentagem do PIS e COFINS
        /// </summary>
        public decimal Aliquota { get; set; }

        /// <summary>
        /// Valor do PIS e COFINS
        /// </summary>
        public decimal Valor { get; set; }

        /// <summary>
        /// Quantidade Vendida Produto X Aliquota em R$
        /// </summary>
        public decimal Quantidade { get; set; }
    }
}
