namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Invoice totals. The fields are independent and nothing here computes ValorLiquido from the
    /// others. Example: ValorOriginal 100.00 with ValorDesconto 10.00 would give a ValorLiquido of
    /// 90.00.
    /// </summary>
    public class InformacoesFatura
    {
        /// <summary>
        /// Número da Fatura.
        /// </summary>
        public string NumeroFatura { get; set; }
        /// <summary>
        /// Valor Original.
        /// </summary>
        public decimal ValorOriginal { get; set; }
        /// <summary>
        /// Valor do Desconto.
        /// </summary>
        public decimal ValorDesconto { get; set; }
        /// <summary>
        /// Valor Líquido.
        /// </summary>
        public decimal ValorLiquido { get; set; }
        /// <summary>
        /// All decimal values start at zero and NumeroFatura starts as null.
        /// </summary>
        public InformacoesFatura()
        {

        }
    }
}
