namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.DocumentosAnterior
{
    /// <summary>
    /// Access key of an earlier electronic document.
    /// </summary>
    public class DocumentoAnteriorEletronico
    {
        /// <summary>
        /// Chave de Acesso da NF-e/Modelo 7/Cupom Fiscal.
        /// </summary>
        public string ChavedeAcesso { get; set; }

        /// <summary>
        /// ChavedeAcesso starts as null.
        /// </summary>
        public DocumentoAnteriorEletronico()
        {

        }

    }
}
