using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Groups the documents carried by the CT-e into separate lists of paper invoices, NF-e and
    /// other documents.
    /// </summary>
    public class InformacoesDocumentos
    {
        /// <summary>
        /// Informações das NFS.
        /// </summary>
        public List<InformacoesNotaFiscal> InformacoesNotaFiscal { get; set; }
        /// <summary>
        /// Informações das NFEs.
        /// </summary>
        public List<InformacoesNFE> InformacoesNFE { get; set; }
        /// <summary>
        /// Informações de Outros Documentos.
        /// </summary>
        public List<InformacoesOutrosDocumentos> OutrosDocumentos { get; set; }

        /// <summary>
        /// All three lists start as null. Assign any list before adding items to it.
        /// </summary>
        public InformacoesDocumentos()
        {

        }

    }
}
