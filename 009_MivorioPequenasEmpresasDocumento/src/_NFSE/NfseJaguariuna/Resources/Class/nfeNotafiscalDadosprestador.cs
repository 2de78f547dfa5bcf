namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJaguariuna.Resources.Class
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class nfeNotafiscalDadosprestador {
        
        private string imField;
        
        private string numeronotaField;
        
        private string dataemissaoField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string im {
            get {
                return this.imField;
            }
            set {
                this.imField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string numeronota {
            get {
                return this.numeronotaField;
            }
            set {
                this.numeronotaField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string dataemissao {
            get {
                return this.dataemissaoField;
            }
            set {
                this.dataemissaoField = value;
            }
        }
    }
}
