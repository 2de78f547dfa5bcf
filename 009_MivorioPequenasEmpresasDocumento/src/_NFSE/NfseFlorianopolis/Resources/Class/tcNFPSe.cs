namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    [System.Xml.Serialization.XmlRootAttribute("NFPSe", Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0", IsNullable=false)]
    public partial class tcNFPSe {
        
        private tcInfNFPSe infNFPSeField;
        
        private tcProtocolo protocoloField;
        
        public tcInfNFPSe InfNFPSe {
            get {
                return this.infNFPSeField;
            }
            set {
                this.infNFPSeField = value;
            }
        }
        
        public tcProtocolo Protocolo {
            get {
                return this.protocoloField;
            }
            set {
                this.protocoloField = value;
            }
        }
    }
}
