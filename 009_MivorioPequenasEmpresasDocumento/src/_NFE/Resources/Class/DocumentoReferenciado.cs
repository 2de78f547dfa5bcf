namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe para identificar os documentos fiscais que
    /// a nota atual está referenciando
    /// </summary>
    public class DocumentoReferenciado
    {
        /// <summary>
        /// Chave de acesso da NFe referenciada
        /// </summary>
        public string ChaveAcesso { get; set; }

        /// <summary>
        /// Nota fiscal de produtor rural referenciada
        /// </summary>
        public NotaFiscalReferenciada NotaProdutorRural { get; set; }

        /// <summary>
        /// Cupom Fiscal referenciado
        /// </summary>
        public CupomFiscalReferenciado CupomFiscalReferenciado { get; set; }
    }
}
