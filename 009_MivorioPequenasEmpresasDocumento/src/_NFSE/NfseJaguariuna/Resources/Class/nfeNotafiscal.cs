namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJaguariuna.Resources.Class
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class nfeNotafiscal {
        
        private nfeNotafiscalDadosprestador dadosprestadorField;
        
        private nfeNotafiscalDadostomador dadostomadorField;
        
        private nfeNotafiscalDadosservico dadosservicoField;
        
        private nfeNotafiscalDetalheservico detalheservicoField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public nfeNotafiscalDadosprestador dadosprestador {
            get {
                return this.dadosprestadorField;
            }
            set {
                this.dadosprestadorField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public nfeNotafiscalDadostomador dadostomador {
            get {
                return this.dadostomadorField;
            }
            set {
                this.dadostomadorField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public nfeNotafiscalDadosservico dadosservico {
            get {
                return this.dadosservicoField;
            }
            set {
                this.dadosservicoField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public nfeNotafiscalDetalheservico detalheservico {
            get {
                return this.detalheservicoField;
            }
            set {
                this.detalheservicoField = value;
            }
        }
    }
}
