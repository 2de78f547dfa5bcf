using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Root of the normal CT-e data. It holds cargo, transported documents, earlier documents,
    /// insurance, modal, dangerous goods, new vehicles, billing and substitution.
    /// </summary>
    public class InformacoesCTeNormal
    {
        /// <summary>
        /// Informações da Carga.
        /// </summary>
        public InformacoesCarga InformacoesCarga { get; set; }

        /// <summary>
        /// Informações dos Documentos Transportados.
        /// </summary>
        public InformacoesDocumentos InformacoesDocumentos { get; set; }

        /// <summary>
        /// Informações dos Documentos de Transporte Anterior.
        /// </summary>
        public InformacoesDocumentoAnterior DocumentoAnterior { get; set; }

        /// <summary>
        /// Informações de Seguro.
        /// </summary>
        public List<InformacoesSeguro> InformacoesSeguro { get; set; }

        /// <summary>
        /// Informações do Modal.
        /// </summary>
        public InformacoesModal InformacoesModal { get; set; }

        /// <summary>
        /// Informações dos Produtos Perigosos.
        /// </summary>
        public List<InformacoesPerigosos> InformacoesPerigosos { get; set; }

        /// <summary>
        /// Informações dos Veículos Novos.
        /// </summary>
        public List<InformacoesVeiculosNovos> InformacoesVeiculosNovos { get; set; }

        /// <summary>
        /// Informações do Cobrança.
        /// </summary>
        public InformacoesCobranca InformacoesCobranca { get; set; }

        /// <summary>
        /// Informações do CT-e de Substituição.
        /// </summary>
        public InformacoesCTESubstituicao CTeSubstituicao { get; set; }

        /// <summary>
        /// Every reference and list member starts as null, so consumers must test for null or
        /// assign each group before filling it.
        /// </summary>
        public InformacoesCTeNormal()
        {

        }

    }
}
