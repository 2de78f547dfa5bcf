using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaCarioca.Resources.Class
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://notacarioca.rio.gov.br/WSNacional/XSD/1/nfse_pcrj_v01.xsd")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://notacarioca.rio.gov.br/WSNacional/XSD/1/nfse_pcrj_v01.xsd", IsNullable=false)]
    public partial class GerarNfseEnvio {
        
        private tcRps rpsField;
        
        /// <remarks/>
        public tcRps Rps {
            get {
                return this.rpsField;
            }
            set {
                this.rpsField = value;
            }
        }
    }
}
