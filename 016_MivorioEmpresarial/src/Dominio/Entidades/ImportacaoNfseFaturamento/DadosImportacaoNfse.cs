namespace Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento
{
    /// <summary>What the user chose on frm_Importar_NFSe (service invoices issued, imported as sales): the financial and stock data every imported note gets.</summary>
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
    }
}
