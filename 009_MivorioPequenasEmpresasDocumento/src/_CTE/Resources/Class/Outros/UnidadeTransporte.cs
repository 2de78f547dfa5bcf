using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
	/// #849
	/// </summary>
    public class UnidadeTransporte
    {

        /// <summary>
        /// Tipo de Unidade de Transporte que transporta a unidade de Carga.
        /// </summary>
        public TipoUnidadeTransporte TipoUnidade { get; set; }

        /// <summary>
        /// Identificação da Unidade de Transporte.
        /// </summary>
        public string IdentificacaoUnidadeTransporte { get; set; }

        /// <summary>
        /// Informações dos Lacres da Unidade de Transporte.
        /// </summary>
        public List<Lacres> LacresdeTransporte { get; set; }

        /// <summary>
        /// Informações das unidades de carga (Containeres/ULD/Outros).
        /// </summary>
        public List<InformacoesUnidadeCarga> InformacoesUnidadeCarga { get; set; }

        /// <summary>
        /// Quantidade Rateada para a Unidade de Transporte.
        /// </summary>
        public int QuantidadeRateada { get; set; }

        /// <summary>
        /// Lists start as null and QuantidadeRateada at zero.
        /// </summary>
        public UnidadeTransporte()
        {

        }

    }
}
