using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.DocumentosAnterior
{
    /// <summary>
    /// Issuer of earlier documents. CNPJCPF should be filled with zeros when no CNPJ is given. Each
    /// entry on the list carries its own paper and electronic references.
    /// </summary>
    public class EmissorDocumentoAnterior
    {
        /// <summary>
        /// Informar com zeros quando o CNPJ não for informado.
        /// </summary>
        public string CNPJCPF { get; set; }

        /// <summary>
        /// Inscrição Estadual do Emissor do CT-e Anterior.
        /// </summary>
        public string IE { get; set; }

        /// <summary>
        /// Código do Estado onde está estabelecio o emissor do documento atual.
        /// </summary>
        public UnidadeFederativa UF { get; set; }

        /// <summary>
        /// Nome do Emissor do Conhecimento Anterior.
        /// </summary>
        public string Nome { get; set; }

        /// <summary>
        /// Informações de referências para Documentos de Transporte emitidos em papel.
        /// </summary>
        public List<InformacoesIdentificadorDocumentoAnterior> IdentificadorDocumentoAnterior { get; set; }
    }

}
