using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe para informar os dados da Tributação do ICMS.
    /// 
    /// Essa classe possui campos que não são utilizados nos modelos NFe e NFCe
    /// </summary>
    public class TributacaoICMS
    {
        /// <summary>
        /// Origem da mercadoria, indicando a unidade federativa onde foi produzida a mercadoria.
        /// </summary>
        public OrigemMercadoria OrigemMercadoria { get; set; }

        /// <summary>
        /// Informar o código do tributo do ICMS para cada operação que terá ocorrência dentro do Estado do remetente.
        /// </summary>
        public CodigoSituacaoTributaria CodigoSituacaoTributaria { get; set; }

        /// <summary>
        /// Código da Situação Operacional - Simples Nacional
        /// 
        /// CAMPO OPCIONAL
        /// </summary>
        public CodigoSituacaoOperacao CodigoSituacaoOperacao { get; set; }

        /// <summary>
        /// Modalidade de Determinação da BC do ICMS
        /// </summary>
        public ModalidadeBaseCalculo ModalidadeBaseCalculo { get; set; }

        /// <summary>
        /// Modalidade de Determinação da BC do ICMS ST
        /// </summary>
        public ModalidadeSubstituicaoTributaria ModalidadeSubstituicaoTributaria { get; set; }

        /// <summary>
        /// Motivo da desoneração do ICMS
        /// </summary>
        public MotivoDesoneracao MotivoDesoneracao { get; set; }

        /// <summary>
        /// Alíquota aplicável de cálculo do ICMS Normal.
        /// Valor da alíquota do imposto do ICMS.
        /// </summary>
        public decimal Aliquota { get; set; }

        /// <summary>
        /// Alíquota ICMS Crédito – Valor do percentual do cálculo do CRÉDITO (PRESUMIDO) relativo ao ICMS ST (incluído o FCP)
        /// na Forma do art.23 da LC 123 (Simples Nacional)
        /// 
        /// CAMPO OPCIONAL
        /// </summary>
        public decimal AliquotaCredito { get; set; }

        /// <summary>
        /// Alíquota do ICMS com o Percentual da Substituição Tributária (FCP ST já incluso)
        /// </summary>
        public decimal AliquotaSubstituicaoTributaria { get; set; }

        /// <summary>
        /// Percentual de Diferimento do ICMS desse item da nota.
        /// </summary>
        public decimal PercentualDiferimento { get; set; }

        /// <summary>
        /// Percentual de Redução da Base de Cálculo do ICMS Normal.
        /// </summary>
        public decimal PercentualReducaoBaseCalculo { get; set; }

        /// <summary>
        /// Percentual da margem de valor adicionado ICMS Substituição Tributária.
        /// </summary>
        public decimal PercentualSubstituicaoTributaria { get; set; }

        /// <summary>
        /// Percentual de Redução da Base de Cálculo do ICMS Substituição Tributária.
        /// </summary>
        public decimal PercentualReducaoBaseCalculoSubstituicaoTributaria { get; set; }

        /// <summary>
        /// Base de Cálculo do ICMS Normal.
        /// </summary>
        public decimal ValorBaseCalculo { get; set; }

        /// <summary>
        /// Base de Cálculo do ICMS Substituição Tributária.
        /// </summary>
        public decimal ValorBaseCalculoSubstituicaoTributaria { get; set; }

        /// <summary>
        /// Base de Cálculo do ICMS Substituição Tributária retido.
        /// </summary>
        public decimal ValorBaseCalculoSubstituicaoTributariaRetido { get; set; }

        /// <summary>
        /// Valor do ICMS da operação realizada item.
        /// </summary>
        public decimal Valor { get; set; }

        /// <summary>
        /// Valor do ICMS Crédito: Percentual do cálculo do CRÉDITO (PRESUMIDO) relativo 
        /// ao ICMS ST (incluído o FCP) na Forma do art.23 da LC 123 (Simples Nacional)
        /// </summary>
        public decimal ValorCredito { get; set; }

        /// <summary>
        /// Valor do ICMS da operação.
        /// </summary>
        public decimal ValorOperacao { get; set; }

        /// <summary>
        /// Valor do ICMS Diferido.
        /// </summary>
        public decimal ValorDiferido { get; set; }

        /// <summary>
        /// Valor do ICMS Desoneração do ICMS desse item da nota.
        /// </summary>
        public decimal ValorDesoneracao { get; set; }

        /// <summary>
        /// Valor do ICMS Normal com a Substituição Tributária para o Substituto.
        /// </summary>
        public decimal ValorSubstituicaoTributaria { get; set; }

        /// <summary>
        /// Valor do ICMS Substituído para o Substituto (Retenção Antecipada na Venda).
        /// </summary>
        public decimal ValorSubstituicaoTributariaRetido { get; set; }
    }
}
