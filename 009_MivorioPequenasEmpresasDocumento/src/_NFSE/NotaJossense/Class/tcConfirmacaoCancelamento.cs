using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Xml.Serialization;


namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class
{
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http:/www.abrasf.org.br/nfse.xsd")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.7.3081.0")]
    public class tcConfirmacaoCancelamento {
    
        private tcPedidoCancelamento pedidoField;
    
        private System.DateTime dataHoraCancelamentoField;
    
        private string idField;
    
        public tcPedidoCancelamento Pedido {
            get {
                return this.pedidoField;
            }
            set {
                this.pedidoField = value;
            }
        }
    
        public System.DateTime DataHoraCancelamento {
            get {
                return this.dataHoraCancelamentoField;
            }
            set {
                this.dataHoraCancelamentoField = value;
            }
        }
    
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
    }
}
