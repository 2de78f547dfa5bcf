// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public partial class NotaFiscalReferenciada
    {
    }
    public partial class Produto
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Imposto Impostos { get; set; }
        public string InformacoesAdicionais { get; set; }
        public string Codigo { get; set; }
        public string CodigoBarras { get; set; }
        public string Descricao { get; set; }
        public string NCM { get; set; }
        /// <summary>
        /// CFOP is held as an int. The PL_008f TCfop members carry their code as their value, so
        /// 5102 cast to TCfop is Item5102, and a code outside its nine members has no XML text.
        /// </summary>
        public int CFOP { get; set; }
        public string Unidade { get; set; }
        /// <summary>
        /// Quantities and amounts are decimals here, but the PL_008f product fields are strings.
        /// They must be turned into text first; decimal.ToString under a culture such as pt-BR
        /// gives "12,50", not "12.50".
        /// </summary>
        public decimal Quantidade { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal ValorTotalBruto { get; set; }
        public string CodigoBarraTributavel { get; set; }
        public string UnidadeTributavel { get; set; }
        public decimal QuantidadeTributavel { get; set; }
        public decimal ValorUnitarioTributacao { get; set; }
        public decimal ValorFrete { get; set; }
        public decimal ValorSeguro { get; set; }
        public decimal ValorDesconto { get; set; }
        public decimal ValorOutro { get; set; }
        /// <summary>
        /// CompoeValorTotal is an int. TNFeInfNFeDetProdIndTot has Item0 = 0 and Item1 = 1, so a
        /// cast carries 0 or 1 across unchanged; other numbers land on no member.
        /// </summary>
        public int CompoeValorTotal { get; set; }
        public global::System.Collections.Generic.List<global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.DeclaracaoImportacao> DeclaracaoImportacao { get; set; }
        public global::System.Collections.Generic.List<global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Exportacao> GrupoExportacao { get; set; }
        public string PedidoCompra { get; set; }
        public int PedidoCompraItem { get; set; }
        public string FCI { get; set; }
    }
    /// <summary>Código de regime tributário (CRT) do emitente.</summary>
    public enum RegimeTributario
    {
        /// <summary>
        /// SimplesNacional has the value 1, so an int cast carries it to TNFeInfNFeEmitCRT.Item1,
        /// which also has value 1 and is written as "1".
        /// </summary>
        SimplesNacional = 1,
    }
}
