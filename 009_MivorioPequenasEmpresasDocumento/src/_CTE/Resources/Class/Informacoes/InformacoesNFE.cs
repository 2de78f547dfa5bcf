using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Links one NF-e, by its access key, to the CT-e, together with its transport and cargo units.
    /// </summary>
    public class InformacoesNFE
    {
        /// <summary>
        /// Chave de acesso da NF-e a ser vinculada ao CT-e.
        /// </summary>
        public string ChavedeAcesso { get; set; }
        /// <summary>
        /// PIN SUFRAMA
        /// </summary>
        public string PINSuframa { get; set; }
        /// <summary>
        /// Data prevista de entrega.
        /// </summary>
        public DateTime DataPrevistaEntrega { get; set; }

        /// <summary>
        ///Informações das Unidades de Transporte (Carreta/Reboque/Vagão) que estão sendo transportadas pela Unidade de Carga
        /// </summary>
        public List<UnidadeTransporte> UnidadedeTransporte { get; set; }
        /// <summary>
        /// Informações das unidades de carga (Containeres/ULD/Outros)
        /// </summary>
        public List<InformacoesUnidadeCarga> InformacoesUnidadeCarga { get; set; }
        /// <summary>
        /// The lists start as null and DataPrevistaEntrega defaults to DateTime.MinValue.
        /// </summary>
        public InformacoesNFE()
        {

        }

    }
}
