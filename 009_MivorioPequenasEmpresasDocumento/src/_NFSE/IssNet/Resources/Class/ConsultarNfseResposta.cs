/*
 * XML-serialization class, marked as xsd-generated, for the root element of the NFS-e query
 * response. Its single Item holds either a list of return messages or a list of NFS-e.
 */
using System;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class
{
    /// <summary>
    /// Representa o XML da resposta da consulta de NFS-e.
    /// </summary>
    [XmlType(AnonymousType = true, Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd"), XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd", IsNullable = false), Serializable]
    [System.ComponentModel.DesignerCategory("code"), System.Diagnostics.DebuggerStepThrough, System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.33440")]
    public partial class ConsultarNfseResposta
    {
        /// <summary>
        /// After deserialization this holds a ConsultarNfseRespostaListaMensagemRetorno or a
        /// ConsultarNfseRespostaListaNfse, chosen by the element name that was read. On
        /// serialization, the runtime type picks the element name that is written.
        /// </summary>
        private object itemField;
        /// <remarks/>
        [XmlElement("ListaMensagemRetorno", typeof(ConsultarNfseRespostaListaMensagemRetorno))]
        [XmlElement("ListaNfse", typeof(ConsultarNfseRespostaListaNfse))]
        public object Item
        {
            get
            {
                return itemField;
            }
            set
            {
                itemField = value;
            }
        }
    }
}
