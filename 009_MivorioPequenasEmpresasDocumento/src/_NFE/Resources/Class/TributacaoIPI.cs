using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe para informar os dados da Tributação do IPI
    /// </summary>
    public class TributacaoIPI
    {
        /// <summary>
        /// Enquadramento do IPI
        /// </summary>
        public string Enquadramento { get; set; }

        /// <summary>
        /// CNPJ do produtor da mercadoria, quando diferente do emitente.
        /// Somente para os casos de exportação direta ou indireta.
        /// Informar os zeros não significativos.
        /// </summary>
        public string CNPJ { get; set; }

        /// <summary>
        /// Número do selo de controle do IPI
        /// </summary>
        public string Selo { get; set; }

        /// <summary>
        /// Quantidade de selos de controle do IPI
        /// </summary>
        public int QuantidadeSelo { get; set; }

        /// <summary>
        /// Código do enquadramento legal no IPI
        /// </summary>
        public string CodigoEnquadramento { get; set; }

        /// <summary>
        /// Código da Situação Tributária do IPI
        /// </summary>
        public CodigoSituacaoTributariaIPI CodigoSituacaoTributariaIPI { get; set; }

        /// <summary>
        /// Valor da base de cálculo do IPI
        /// </summary>
        public decimal ValorBaseCalculo { get; set; }

        /// <summary>
        /// Alíquota do IPI
        /// </summary>
        public decimal Aliquota { get; set; }

        /// <summary>
        /// Quantidade total na unidade padrão para tributação (somente para os produtos tributados por unidade).
        /// </summary>
        public decimal QuantidadeTotal { get; set; }

        /// <summary>
        /// Valor por Unidade Tributável
        /// </summary>
        public decimal ValorUnidadeTributavel { get; set; }

        /// <summary>
        /// Valor do IPI
        /// </summary>
        public decimal Valor { get; set; }
    }
}
