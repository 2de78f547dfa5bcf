namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis.Resources.Class {
    using System.Xml.Serialization;


    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0")]
    [System.Xml.Serialization.XmlRootAttribute("InfRequisicaoCancelamento", Namespace="http://nfe.pmf.sc.gov.br/nfse/versao?tipo=xsd-2_0", IsNullable=false)]
    public partial class tcInfRequisicaoCancelamento {
        
        private decimal versaoField;
        
        private int tipoSistemaField;
        
        private string aEDFField;
        
        private int numeroSerieField;
        
        private string motivoCancelamentoField;
        
        private string idField;
        
        public decimal Versao {
            get {
                return this.versaoField;
            }
            set {
                this.versaoField = value;
            }
        }
        
        public int TipoSistema {
            get {
                return this.tipoSistemaField;
            }
            set {
                this.tipoSistemaField = value;
            }
        }
        
        public string AEDF {
            get {
                return this.aEDFField;
            }
            set {
                this.aEDFField = value;
            }
        }
        
        public int NumeroSerie {
            get {
                return this.numeroSerieField;
            }
            set {
                this.numeroSerieField = value;
            }
        }
        
        public string MotivoCancelamento {
            get {
                return this.motivoCancelamentoField;
            }
            set {
                this.motivoCancelamentoField = value;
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
