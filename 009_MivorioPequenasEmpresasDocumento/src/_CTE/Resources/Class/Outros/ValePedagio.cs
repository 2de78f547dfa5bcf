namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
    /// #851
    /// </summary>
    public class ValePedagio
    {
        /// <summary>
        /// CNPJ da Empresa Fornecedora do Vale-Pedágio (Valor obtido na consulta à ANTT para compra do Vale-Pedágio).
        /// </summary>
        public string CNPJFornecedor { get; set; }

        /// <summary>
        /// Numero da compra do Vale-Pedágio.
        /// </summary>
        public string NumeroCompra { get; set; }

        /// <summary>
        /// CNPJ da Empresa responsável pela Comprar do Vale-Pedágio.
        /// </summary>
        public string CNPJPagamento { get; set; }

        /// <summary>
        /// Valor do Vale-Pedágio.
        /// </summary>
        public decimal ValorValePedagio { get; set; }

        /// <summary>
        /// ValorValePedagio defaults to zero.
        /// </summary>
        public ValePedagio()
        {

        }

    }
}
