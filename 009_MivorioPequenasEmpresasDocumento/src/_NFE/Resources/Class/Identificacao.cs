using System;

using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Identification block of the NFe/NFCe, extending the fields shared with CTe. ChaveAcesso,
    /// Modelo and DigitoVerificador sit beside each other here but are separate values set
    /// independently; nothing in this class derives one from another or checks that they agree.
    /// EntradaSaida is a non-nullable DateTime, so when it is not set it holds DateTime.MinValue
    /// instead of being empty. Contingencia is a plain flag kept apart from TipoEmissao, so setting
    /// one does not change the other.
    /// </summary>
    public class Identificacao : IdentificacaoNFeCTe
    {
        /// <summary>
        /// Chave de Acesso 
        /// </summary>
        public string ChaveAcesso { get; set; }

        /// <summary>
        /// Modelo do Documento Fiscal
        /// </summary>
        public int Modelo { get; set; }

        /// <summary>
        /// Entrada/Saida da Mercadoria
        /// </summary>
        public DateTime EntradaSaida { get; set; }

        /// <summary>
        /// Tipo da operação fiscal a ser realizada
        /// </summary>
        public TipoOperacaoFiscal TipoOperacaoFiscal { get; set; }

        /// <summary>
        /// Local da operação a ser realizada
        /// </summary>
        public LocalOperacao LocalOperacao { get; set; }

        /// <summary>
        /// Utilizado nos Serviços de Transporte
        /// </summary>
        public int MunicipioOcorrencia { get; set; }

        /// <summary>
        /// Formato de impressão do documento Fiscal
        /// </summary>
        public FormatoImpressao FormatoImpressao { get; set; }
        
        /// <summary>
        /// Tipo de Emissão do Documento Fiscal
        /// </summary>
        public TipoEmissao TipoEmissao { get; set; }

        /// <summary>
        /// Digito verificador do documento fiscal
        ///
        /// Campo preenchido apenas quando estiver sendo realizado a Impressão em DANFE
        /// </summary>
        public int DigitoVerificador { get; set; }

        /// <summary>
        /// Finalidade da emissão do Documento Fiscal
        /// </summary>
        public FinalidadeEmissao FinalidadeEmissao { get; set; }

        /// <summary>
        /// Consumidor final?
        /// </summary>
        public ConsumidorFinal ConsumidorFinal { get; set; }

        /// <summary>
        /// Indicador de Presença?
        /// </summary>
        public PresencaComprador PresencaComprador { get; set; }

        /// <summary>
        /// Processo de Emissão da NFe
        /// </summary>
        public ProcessoEmissao ProcessoEmissao { get; set; }

        /// <summary>
        /// Contingencia do Documento Fiscal
        /// </summary>
        public bool Contingencia { get; set; }


        /// <summary>
        /// Data e hora da entrada em contingência
        /// </summary>
        public DateTime ContingenciaEntrada { get; set; }

        /// <summary>
        /// Justificativa da entrada em contingência
        /// </summary>
        public string ContingenciaJustificativaMotivo { get; set; }
    }
}
