using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Coletas;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// #817
    /// </summary>
    public class InformacoesModalRodoviario
    {
        /// <summary>
        /// RNTRC da Empresa (Se obrigatório).
        /// </summary>
        public string RNTRC { get; set; }

        /// <summary>
        ///  Data prevista de Entrega.
        /// </summary>
        public DateTime DataPrevista { get; set; }

        /// <summary>
        /// Indica a existência da lotação.
        /// </summary>
        public bool IndicadordeLotacao { get; set; }

        /// <summary>
        /// Informações do CIOT.
        /// </summary>
        public string CIOT { get; set; }

        /// <summary>
        /// Ordens de coletas associadas ao CT-e.
        /// </summary>
        public List<OrdensColeta> OrdensColeta { get; set; }

        /// <summary>
        /// Informações do Vale-Pedágio.
        /// </summary>
        public List<ValePedagio> ValePedagio { get; set; }

        /// <summary>
        /// Identificação dos veículos Obrigatório somente se existir a tag de Lotação 
        /// </summary>
        public List<Veiculos> Veiculos { get; set; }

        /// <summary>
        /// Informações dos Lacres.
        /// </summary>
        public List<Lacres> Lacres { get; set; }

        /// <summary>
        /// Informações dos Motoristas.
        /// </summary>
        public List<Motorista> Motoristas { get; set; }

        /// <summary>
        /// All lists start as null. DataPrevista defaults to DateTime.MinValue and
        /// IndicadordeLotacao to false. Per the Veiculos comment, vehicles are required only when
        /// lotação is set.
        /// </summary>
        public InformacoesModalRodoviario()
        {

        }

    }
}
