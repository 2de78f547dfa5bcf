namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Pronin.Resources.Class {
    using System.Xml.Serialization;


    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://tempuri.org/tipos_complexos.xsd")]
    [System.Xml.Serialization.XmlRootAttribute("CompNfse", Namespace="http://tempuri.org/tipos_complexos.xsd", IsNullable=false)]
    public class tcCompNfse
    {

        private tcNfse nfseField;

        private tcCancelamentoNfse nfseCancelamentoField;

        private tcSubstituicaoNfse nfseSubstituicaoField;

        public tcNfse Nfse
        {
            get
            {
                return this.nfseField;
            }
            set
            {
                this.nfseField = value;
            }
        }

        public tcCancelamentoNfse NfseCancelamento
        {
            get
            {
                return this.nfseCancelamentoField;
            }
            set
            {
                this.nfseCancelamentoField = value;
            }
        }

        public tcSubstituicaoNfse NfseSubstituicao
        {
            get
            {
                return this.nfseSubstituicaoField;
            }
            set
            {
                this.nfseSubstituicaoField = value;
            }
        }
    }
}
