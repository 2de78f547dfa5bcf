namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe para informar os dados da Tributação do Imposto de Importação
    /// </summary>
    public class TributacaoImportacao
    {
        /// <summary>
        /// Valor da base de cálculo do Imposto de Importação.
        /// </summary>
        public decimal ValorBaseCalculo { get; set; }

        /// <summary>
        /// Valor do Imposto de Importação
        /// </summary>
        public decimal Valor { get; set; }

        /// <summary>
        /// Valor das Despesas aduaneiras
        /// </summary>
        public decimal ValorDespesas { get; set; }

        /// <summary>
        /// Valor do Imposto sobre operações financeiras
        /// </summary>
        public decimal ValorOperacaoFinanceiro { get; set; }
    }
}
