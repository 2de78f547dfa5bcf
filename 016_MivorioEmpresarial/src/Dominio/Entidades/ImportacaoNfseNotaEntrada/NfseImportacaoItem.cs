namespace Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada
{
    /// <summary>One service line of an imported NFS-e (kept in the temporary items table; Codigo is its identity).</summary>
    public class NfseImportacaoItem
    {
        public int Codigo { get; set; }
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public string ChaveNfse { get; set; }
        /// <summary>Service code as written in the file.</summary>
        public string CodigoServicoArquivo { get; set; }
        /// <summary>Service (material) of this system the file's code is tied to.</summary>
        public string CodigoServicoSistema { get; set; }
        public decimal ValorUnitario { get; set; }
        public string Observacao { get; set; }
        public double? CodigoCme { get; set; }
        public int CodigoOrdemCompra { get; set; }
    }
}
