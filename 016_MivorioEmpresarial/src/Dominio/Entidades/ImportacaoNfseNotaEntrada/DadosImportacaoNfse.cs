namespace Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada
{
    /// <summary>What the user chose on frm_Importar_NFSe_NotaFiscal_Entrada (service invoices received, imported as purchase notes): the financial and stock data every imported note gets.</summary>
    public class DadosImportacaoNfse
    {
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoUsuario { get; set; }
        public int CodigoCarteira { get; set; }
        public int CodigoFormaPagamento { get; set; }
        public int CodigoNaturezaEstoque { get; set; }
        public string DescricaoNaturezaEstoque { get; set; }
        public int CodigoServico { get; set; }
        public string DescricaoServico { get; set; }
        public int CodigoNaturezaEstoqueRetido { get; set; }
        /// <summary>Purchase order the notes are tied to; 0 when none.</summary>
        public int CodigoOrdemCompra { get; set; }
    }
}
