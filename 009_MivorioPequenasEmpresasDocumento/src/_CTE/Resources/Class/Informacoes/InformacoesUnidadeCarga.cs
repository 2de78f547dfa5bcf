using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// One cargo unit, such as a container, with its seals and apportioned quantity.
    /// </summary>
    public class InformacoesUnidadeCarga
    {
        /// <summary>
        /// Enum do tipo da Unidade de Carga
        /// </summary>
        public UnidadeCarga TipoUnidadeCarga { get; set; }

        /// <summary>
        /// Identificação da Unidade de Carga Hexadecimal MAX(20).
        /// </summary>
        public string IdentificacaoUnidadeCarga { get; set; }


        /// <summary>
        /// Informações Lacres da Unidade de Carga.
        /// </summary>
        public List<Lacres> LacresUnidadeCarga { get; set; }

        /// <summary>
        /// Quantidade Rateada.
        /// </summary>
        public int QuantidadeRateada { get; set; }

        /// <summary>
        /// LacresUnidadeCarga starts as null and QuantidadeRateada at zero.
        /// </summary>
        public InformacoesUnidadeCarga()
        {

        }

    }
}
