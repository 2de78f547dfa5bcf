using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.DocumentosAnterior;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Separates earlier transport documents into paper references and electronic references, each
    /// kept as its own list.
    /// </summary>
    public class InformacoesIdentificadorDocumentoAnterior
    {
        /// <summary>
        /// Informações do documento de transporte anterior de papel.
        /// </summary>
        public List<DocumentoAnteriorPapel> DocumentoAnteriorPapel { get; set; }
        /// <summary>
        /// Informações do documento de transporte anterior eletrônico.
        /// </summary>
        public List<DocumentoAnteriorEletronico> DocumentoAnteriorEletronico { get; set; }


        /// <summary>
        /// Both lists start as null.
        /// </summary>
        public InformacoesIdentificadorDocumentoAnterior()
        {

        }
    }
}
