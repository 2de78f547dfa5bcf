/*
 * Top of the previous-document tree: issuers, each holding identifier groups with paper and
 * electronic documents.
 */
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.DocumentosAnterior;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    public class InformacoesDocumentoAnterior
    {

        /// <summary>
        /// Emissor do documento anterior.
        /// </summary>
        public List<EmissorDocumentoAnterior> EmissorDocumentoAnterior { get; set; }

        /// <summary>
        /// The list stays null here; create it before adding issuers.
        /// </summary>
        public InformacoesDocumentoAnterior()
        {

        }

    }
}
